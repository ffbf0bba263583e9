Imports System.Data.SqlClient

''' <summary>
''' Represents a local. The methods shown read or write only codloc, nomloc and Encargado in the
''' database; the remaining fields are held in memory for callers.
''' </summary>
Public Class Cls_Locales

    Private _codloc As String
    Private _nomloc As String
    Private _Encargado As String
    Private _codven As String
    Private _nomven As String
    Private _comision As String
    Private _cargo As String
    Private _fono1 As String
    Private _fono2 As String
    Private _celu As String
    Private _fax As String
    Private _email As String
    Private _bd As BD
    ''' <summary>
    ''' Set by Leer and Grabar; it chooses between sp_Local_Ins and sp_Local_Up on the next save.
    ''' </summary>
    Private _isondatabase As Boolean

    Public Sub New(ByVal strCon As String)
        ' Crear una instancia en memoria
        Me._bd = New BD(strCon)
    End Sub

    Public Property codloc() As String
        Get
            Return Me._codloc
        End Get
        Set(value As String)
            Me._codloc = value
        End Set
    End Property

    Public Property nomloc() As String
        Get
            Return Me._nomloc
        End Get
        Set(value As String)
            Me._nomloc = value
        End Set
    End Property

    Public Property encargado() As String
        Get
            Return Me._Encargado
        End Get
        Set(value As String)
            Me._Encargado = value
        End Set
    End Property

    Public Property codven() As String
        Get
            Return Me._codven
        End Get
        Set(value As String)
            Me._codven = value
        End Set
    End Property

    Public Property nomven() As String
        Get
            Return Me._nomven
        End Get
        Set(value As String)
            Me._nomven = value
        End Set
    End Property


    Public Property Comision() As String
        Get
            Return Me._comision
        End Get
        Set(value As String)
            Me._comision = value
        End Set
    End Property

    Public Property cargo() As String
        Get
            Return Me._cargo
        End Get
        Set(value As String)
            Me._cargo = value
        End Set
    End Property

    Public Property fono1() As String
        Get
            Return Me._fono1
        End Get
        Set(value As String)
            Me._fono1 = value
        End Set
    End Property

    Public Property fono2() As String
        Get
            Return Me._fono2
        End Get
        Set(value As String)
            Me._fono2 = value
        End Set
    End Property

    Public Property celu() As String
        Get
            Return Me._celu
        End Get
        Set(value As String)
            Me._celu = value
        End Set
    End Property



    Public Property fax() As String
        Get
            Return Me._fax
        End Get
        Set(value As String)
            Me._fax = value
        End Set
    End Property

    Public Property email() As String
        Get
            Return Me._email
        End Get
        Set(value As String)
            Me._email = value
        End Set
    End Property

    ''' <summary>
    ''' Runs sp_Local_Sel with the trimmed, quote-doubled code and copies the first returned row.
    ''' When no row comes back it returns False and clears the flag, so a following Grabar inserts.
    ''' </summary>
    Public Function Leer() As Boolean
        ' *** Busca el local en la BBDD.
        Dim retorno As Boolean
        Dim sql As String = "sp_Local_Sel '" & Replace(Trim(Me._codloc), "'", "''") & "'"
        Dim lector As SqlDataReader
        lector = Me._bd.obtenerDatos(sql)

        ' Only the first row is read; any further rows the procedure returns are ignored.
        If lector.Read = True Then
            Me._nomloc = Trim(lector("nomloc"))
            ' Encargado is filled from the emaloc column, and both copied values are trimmed.
            Me._Encargado = Trim(lector("emaloc"))

            Me._isondatabase = True
            retorno = True
        Else
            Me._isondatabase = False
            retorno = False
        End If
        ' The reader is closed on both branches before the result is returned.
        lector.Close()

        Return retorno
        '   False = No se ha leido nada
    End Function

    ''' <summary>
    ''' Both procedures take the same three arguments (code, name and Encargado), each
    ''' quote-doubled, trimmed and upper-cased, so " sur 1 " is sent as 'SUR 1'.
    ''' </summary>
    Public Function Grabar() As Boolean
        ' *** Inserta o actualiza el registro (depende de la variable _IsOnDatabase
        Dim sql As String
        If Me._isondatabase = False Then
            ' Insert
            sql = "sp_Local_Ins '" & UCase(Trim(Replace(Me._codloc, "'", "''"))) & "', '" & UCase(Trim(Replace(Me._nomloc, "'", "''"))) & "', '" & UCase(Trim(Replace(Me._Encargado, "'", "''"))) & "' "
        Else
            ' Update

            sql = "sp_Local_Up '" & UCase(Trim(Replace(Me._codloc, "'", "''"))) & "', '" & UCase(Trim(Replace(Me._nomloc, "'", "''"))) & "', '" & UCase(Trim(Replace(Me._Encargado, "'", "''"))) & "' "
        End If
        ' The result of EjecutarSQL is not used. The flag is set and True is returned in every
        ' case, so the next call on this instance goes to sp_Local_Up.
        Me._bd.EjecutarSQL(sql, False, True)
        Me._isondatabase = True
        Return True
    End Function

End Class
