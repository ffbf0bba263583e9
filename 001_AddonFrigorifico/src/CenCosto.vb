Imports System
Imports System.Data.SqlClient

''' <summary>
''' One CentroCosto row keyed by numeric codcen. Leer must run before Grabar so an existing row
''' is updated rather than inserted again.
''' </summary>
Public Class CenCosto

    '====================================================================
    ' CenCosto  -- Esta tabla se usa para almacenar los Centro de Costos
    ' o áreas.
    '====================================================================


    '/* Declaro las variables de la clase */
    Private _bd As BD
    ''' <summary>
    ''' Set by a successful Leer or Grabar; True makes Grabar UPDATE instead of INSERT.
    ''' </summary>
    Private _isondatabase As Boolean

    Private _codcen As String
    Private _nomcen As String
    Private _coment As String

    '/* Constructor de la clase */
    Sub New(strCon As String)
        _bd = New BD(strCon)
    End Sub

    '/* A partír de esta linea se declaran las propiedades */

    Property codcen As String
        Get
            Return _codcen
        End Get
        Set(value As String)
            _codcen = value
        End Set
    End Property

    Property nomcen As String
        Get
            Return _nomcen
        End Get
        Set(value As String)
            _nomcen = value
        End Set
    End Property

    Property coment As String
        Get
            Return _coment
        End Get
        Set(value As String)
            _coment = value
        End Set
    End Property

    Function Leer() As Boolean

        Dim lee As Boolean = False
        Dim unDR As SqlDataReader

        _isondatabase = False
        Dim Sql As String = " SELECT * FROM CentroCosto "
        ' codcen is appended without quotes, so the query runs only for a non-empty numeric
        ' code.
        Sql = Sql & "WHERE codcen = " & _codcen
        If _codcen <> "" AndAlso IsNumeric(_codcen) Then
            unDR = _bd.obtenerDatos(Sql)
            If IsNothing(unDR) Then Return False
            If unDR.Read = True Then
                _nomcen = unDR("nomcen")
                ' Both columns need non-NULL values here, since DBNull does not convert to
                ' String.
                _coment = unDR("coment")
                _isondatabase = True
                lee = True
            End If
            unDR.Close()
        End If
        Return lee
    End Function

    Function Grabar() As Boolean

        Dim Sql As String
        If _isondatabase = True Then
            Sql = " UPDATE CentroCosto "
            Sql += " SET    nomcen  = '" & Replace(_nomcen, "'", "''") & "'"
            ' Doubling single quotes keeps each value one literal, e.g. Don't becomes
            ' 'Don''t'.
            Sql += "       ,coment  = '" & Replace(_coment, "'", "''") & "'"
            Sql += " WHERE  codcen  = " & _codcen
        Else
            Sql = " INSERT INTO CentroCosto (codcen "
            Sql += "                   ,nomcen "
            Sql += "                   ,coment "
            Sql += ")"
            Sql += " VALUES ( " & _codcen
            Sql += "        ,'" & Replace(_nomcen, "'", "''") & "'"
            Sql += "        ,'" & Replace(_coment, "'", "''") & "'"
            Sql += " )"
        End If
        ' A non-numeric codcen runs nothing and is not stored.
        If IsNumeric(_codcen) Then Grabar = _bd.EjecutarSQL(Sql)
        If Grabar Then _isondatabase = True
        Return Grabar

    End Function

End Class
