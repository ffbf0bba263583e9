Imports System.Data.SqlClient

''' <summary>
''' One Bodega row keyed by numeric codbod. Call Leer first so Grabar knows whether to UPDATE or
''' INSERT.
''' </summary>
Public Class Bodega

    '====================================================================
    ' Bodega  -- Esta tabla se usa para almacenar las Bodegas.
    '====================================================================


    '/* Declaro las variables de la clase */
    Private _bd As BD
    ''' <summary>
    ''' Set by a successful Leer or Grabar; it picks UPDATE over INSERT.
    ''' </summary>
    Private _isondatabase As Boolean

    Private _codbod As String
    Private _nombod As String

    '/* Constructor de la clase */
    Sub New(strCon As String)
        _bd = New BD(strCon)
    End Sub

    '/* A partír de esta linea se declaran las propiedades */

    Property codbod As String
        Get
            Return _codbod
        End Get
        Set(value As String)
            _codbod = value
        End Set
    End Property

    Property nombod As String
        Get
            Return _nombod
        End Get
        Set(value As String)
            _nombod = value
        End Set
    End Property


    Function Leer() As Boolean

        Dim lee As Boolean = False
        Dim unDR As SqlDataReader

        _isondatabase = False
        Dim Sql As String = " SELECT * FROM Bodega "
        ' codbod goes in unquoted, so only numeric codes are queried.
        Sql = Sql & "WHERE codbod = " & _codbod
        If _codbod <> "" AndAlso IsNumeric(_codbod) Then
            unDR = _bd.obtenerDatos(Sql)
            If IsNothing(unDR) Then Return False
            If unDR.Read = True Then
                _nombod = unDR("nombod")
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
            Sql = " UPDATE Bodega "
            ' Quotes are doubled to keep the text one literal, e.g. Don't becomes 'Don''t'.
            Sql += " SET    nombod = '" & Replace(_nombod, "'", "''") & "'"
            Sql += " WHERE  codbod = " & _codbod
        Else
            Sql = " INSERT INTO Bodega (codbod "
            Sql += "                   ,nombod "
            Sql += ")"
            Sql += " VALUES ( " & _codbod
            Sql += "         ,'" & Replace(_nombod, "'", "''") & "'"
            Sql += " )"
        End If
        ' A non-numeric codbod runs nothing and is not stored.
        If IsNumeric(_codbod) Then Grabar = _bd.EjecutarSQL(Sql)
        If Grabar Then _isondatabase = True
        Return Grabar

    End Function

End Class
