Imports System.Data.SqlClient
''' <summary>
''' Holds a price list's header (code, name, start and end dates) and its detail fields, and writes
''' them through stored procedures built as text. The _isondatabase flag decides between insert and
''' update, and it starts False on every new instance.
''' </summary>
Public Class Cls_ListaPrecio
    Private _Codlis As String
    Private _Nomlis As String
    Private _FecIni As Date
    Private _Fecfin As Date
    Private _NumFolio As Integer
    Private _Codfam As String
    Private _Codsub As String
    Private _CodArt As String
    Private _CodBus As String
    Private _NomArt As String

    Private _PreLis As Long
    ''' <summary>
    ''' Database helper built from the connection string in the constructor; every database call in
    ''' this class goes through it.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Only Grabar sets this to True, and only after a successful call, so Borrar_Detalle does
    ''' nothing on an instance that has not been saved first.
    ''' </summary>
    Private _isondatabase As Boolean

    Public Sub New(ByVal strCon As String)
        ' Crear una instancia en memoria
        Me._bd = New BD(strCon)
    End Sub
    Public Property codlis() As String
        Get
            Return Me._Codlis
        End Get
        Set(value As String)
            Me._Codlis = value
        End Set
    End Property

    Public Property Nomlis() As String
        Get
            Return Me._Nomlis
        End Get
        Set(value As String)
            Me._Nomlis = value
        End Set
    End Property
    Public Property FecIni() As Date
        Get
            Return Me._FecIni
        End Get
        Set(value As Date)
            Me._FecIni = value
        End Set
    End Property
    Public Property Fecfin() As Date
        Get
            Return Me._Fecfin
        End Get
        Set(value As Date)
            Me._Fecfin = value
        End Set
    End Property
    Public Property NumFolio() As Integer
        Get
            Return Me._NumFolio
        End Get
        Set(value As Integer)
            Me._NumFolio = value
        End Set
    End Property
    Public Property Codfam() As String
        Get
            Return Me._Codfam
        End Get
        Set(value As String)
            Me._Codfam = value
        End Set
    End Property
    Public Property Codsub() As String
        Get
            Return Me._Codsub
        End Get
        Set(value As String)
            Me._Codsub = value
        End Set
    End Property
    Public Property CodArt() As String
        Get
            Return Me._CodArt
        End Get
        Set(value As String)
            Me._CodArt = value
        End Set
    End Property
    Public Property CodBus() As String
        Get
            Return Me._CodBus
        End Get
        Set(value As String)
            Me._CodBus = value
        End Set
    End Property
    Public Property NomArt() As String
        Get
            Return Me._NomArt
        End Get
        Set(value As String)
            Me._NomArt = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer while the backing field is Long, so each get and set converts between the
    ''' two types.
    ''' </summary>
    Public Property PreLis() As Integer
        Get
            Return Me._PreLis
        End Get
        Set(value As Integer)
            Me._PreLis = value
        End Set
    End Property
    ''' <summary>
    ''' Builds an exec text of the form Sp_ListaEncabezado_Ins 'code', 'name', 'start', 'end'. After
    ''' the first successful save the flag flips, so the next call on the same instance uses
    ''' Sp_ListaEncabezado_Up with the same arguments.
    ''' </summary>
    Public Function Grabar() As Boolean
        ' *** Inserta o actualiza el registro (depende de la variable _IsOnDatabase
        Dim sql As String

        If Me._isondatabase = True Then
            ' Update
            sql = "Sp_ListaEncabezado_Up "
        Else
            ' Insert
            sql = "Sp_ListaEncabezado_Ins "
        End If
        ' Codes and names are trimmed and their single quotes doubled, so each stays inside one
        ' SQL literal: ab'c becomes 'ab''c'.
        sql = sql & "'" & Replace(Trim(Me._Codlis), "'", "''") & "'"
        sql = sql & ", '" & Replace(Trim(Me._Nomlis), "'", "''") & "'"
        ' Dates are turned into text with the current culture's default Date format and passed in
        ' quotes; no explicit format is given.
        sql = sql & ", '" & Me._FecIni & "'"
        sql = sql & ", '" & Me._Fecfin & "'"
        ' On failure the flag is left unchanged, so a retry repeats the same kind of call.
        Dim retorno As Boolean = Me._bd.EjecutarSQL(sql, False, True)
        If retorno Then Me._isondatabase = True
        Return retorno

    End Function
    Public Function Borrar_Detalle() As Boolean
        ' *** Borra el detalle de la lista de precios
        Dim retorno As Boolean = False

        If Me._isondatabase = True Then
            Dim sql As String
            ' Deletes by list code and CodBus only, so CodBus must be set before calling; the name
            ' and dates play no part.
            sql = "Sp_ListaDetalle_Del '" & Replace(Trim(Me._Codlis), "'", "''") & "', '" & Replace(Trim(Me._CodBus), "'", "''") & "'"
            retorno = Me._bd.EjecutarSQL(sql, False, True)
        End If
        Return retorno
    End Function
End Class
