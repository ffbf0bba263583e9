' Mirrors one row of the CondicionPago table, keyed by codpag, with every column held as a string,
' including loging, fecing, logmod and fecmod. Leer loads the row, Grabar writes it back and
' Borrar deletes it, all through SQL text built with SqlTexto. The private _isondatabase flag
' carries state between them: Leer clears it and sets it again only when a row is found, Grabar
' sets it only when EjecutarSQL returns True, and Borrar always clears it, so Grabar's choice
' between UPDATE and INSERT follows the last of these calls.
Imports System.Data.SqlClient

Public Class FormaPago

    Private _codpag As String
    Private _nompag As String
    Private _candia As String
    Private _tippag As String
    Private _coment As String
    Private _loging As String
    Private _fecing As String
    Private _logmod As String
    Private _fecmod As String

    Private _bd As BD
    ''' <summary>
    ''' Selects UPDATE instead of INSERT in Grabar.
    ''' </summary>
    Private _isondatabase As Boolean

    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Property codpag() As String
        Get
            Return _codpag
        End Get
        Set(ByVal value As String)
            _codpag = value
        End Set
    End Property

    Public Property nompag() As String
        Get
            Return _nompag
        End Get
        Set(ByVal value As String)
            _nompag = value
        End Set
    End Property

    Public Property candia() As String
        Get
            Return _candia
        End Get
        Set(ByVal value As String)
            _candia = value
        End Set
    End Property

    Public Property tippag() As String
        Get
            Return _tippag
        End Get
        Set(ByVal value As String)
            _tippag = value
        End Set
    End Property

    Public Property coment() As String
        Get
            Return _coment
        End Get
        Set(ByVal value As String)
            _coment = value
        End Set
    End Property

    Public Property loging() As String
        Get
            Return _loging
        End Get
        Set(ByVal value As String)
            _loging = value
        End Set
    End Property

    Public Property fecing() As String
        Get
            Return _fecing
        End Get
        Set(ByVal value As String)
            _fecing = value
        End Set
    End Property

    Public Property logmod() As String
        Get
            Return _logmod
        End Get
        Set(ByVal value As String)
            _logmod = value
        End Set
    End Property

    Public Property fecmod() As String
        Get
            Return _fecmod
        End Get
        Set(ByVal value As String)
            _fecmod = value
        End Set
    End Property

    ''' <summary>
    ''' Doubles every single quote, so a value with an apostrophe stays inside its quoted SQL
    ''' literal rather than ending it early.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    Public Function Leer() As Boolean

        ' Cleared before anything else, so a missing row or an empty code leaves the object ready
        ' to INSERT on the next Grabar.
        _isondatabase = False

        Dim resultado As Boolean = False

        Dim sqlstring = " SELECT * FROM CondicionPago "

        sqlstring = sqlstring & "WHERE codpag = '" & SqlTexto(_codpag) & "'"


        ' The query text is built first but only run when codpag is not empty; in Visual Basic
        ' Nothing compares equal to "", so an unset code also skips the database and Leer returns
        ' False.
        If _codpag <> "" Then
            Dim Dr As SqlDataReader = _bd.obtenerDatos(sqlstring)

            If Dr.Read() Then
                ' Each column is copied only when it is not NULL, so a NULL keeps whatever the
                ' property held before Leer, such as a value set by the caller.
                If IsDBNull(Dr("nompag")) = False Then
                    _nompag = Dr("nompag")
                End If
                If IsDBNull(Dr("candia")) = False Then
                    _candia = Dr("candia")
                End If
                If IsDBNull(Dr("tippag")) = False Then
                    _tippag = Dr("tippag")
                End If
                If IsDBNull(Dr("candia")) = False Then
                    _candia = Dr("candia")
                End If
                If IsDBNull(Dr("tippag")) = False Then
                    _tippag = Dr("tippag")
                End If
                If IsDBNull(Dr("coment")) = False Then
                    _coment = Dr("coment")
                End If
                If IsDBNull(Dr("loging")) = False Then
                    _loging = Dr("loging")
                End If
                If IsDBNull(Dr("fecing")) = False Then
                    _fecing = Dr("fecing")
                End If
                If IsDBNull(Dr("logmod")) = False Then
                    _logmod = Dr("logmod")
                End If
                If IsDBNull(Dr("fecmod")) = False Then
                    _fecmod = Dr("fecmod")
                End If
                _isondatabase = True
                resultado = True
            End If
            Dr.Close()
        End If

        Return resultado

    End Function

    Public Function Grabar() As Boolean

        Dim sqlstring As String

        ' UPDATE rewrites every column, loging and fecing included, with the current property
        ' values for the row with this codpag.
        If _isondatabase Then
            sqlstring = " UPDATE CondicionPago "
            sqlstring = sqlstring & " SET    nompag = '" & SqlTexto(_nompag) & "'"
            sqlstring = sqlstring & "       ,candia = '" & SqlTexto(_candia) & "'"
            sqlstring = sqlstring & "       ,tippag = '" & SqlTexto(_tippag) & "'"
            sqlstring = sqlstring & "       ,coment = '" & SqlTexto(_coment) & "'"
            sqlstring = sqlstring & "       ,loging = '" & SqlTexto(_loging) & "'"
            sqlstring = sqlstring & "       ,fecing = '" & SqlTexto(_fecing) & "'"
            sqlstring = sqlstring & "       ,logmod = '" & SqlTexto(_logmod) & "'"
            sqlstring = sqlstring & "       ,fecmod = '" & SqlTexto(_fecmod) & "'"
            sqlstring = sqlstring & " WHERE  codpag = '" & SqlTexto(_codpag) & "'"

        Else
            sqlstring = " INSERT INTO CondicionPago (codpag "
            sqlstring = sqlstring & "                   ,nompag "
            sqlstring = sqlstring & "                   ,candia "
            sqlstring = sqlstring & "                   ,tippag "
            sqlstring = sqlstring & "                   ,coment "
            sqlstring = sqlstring & "                   ,loging "
            sqlstring = sqlstring & "                   ,fecing "
            sqlstring = sqlstring & "                   ,logmod "
            sqlstring = sqlstring & "                   ,fecmod "
            sqlstring = sqlstring & ")"
            ' On insert, candia and tippag are written with a leading "0", so an empty value is
            ' stored as 0; "030" is stored as 30, as the UPDATE branch stores "30", since both
            ' columns are numbers.
            sqlstring = sqlstring & " VALUES ( '" & SqlTexto(_codpag) & "'"
            sqlstring = sqlstring & "        ,'" & SqlTexto(_nompag) & "'"
            sqlstring = sqlstring & "        ,'0" & SqlTexto(_candia) & "'"
            sqlstring = sqlstring & "        ,'0" & SqlTexto(_tippag) & "'"
            sqlstring = sqlstring & "        ,'" & SqlTexto(_coment) & "'"
            sqlstring = sqlstring & "        ,'" & SqlTexto(_loging) & "'"
            sqlstring = sqlstring & "        ,'" & SqlTexto(_fecing) & "'"
            sqlstring = sqlstring & "        ,'" & SqlTexto(_logmod) & "'"
            sqlstring = sqlstring & "        ,'" & SqlTexto(_fecmod) & "'"
            sqlstring = sqlstring & " )"
        End If

        ' The result of EjecutarSQL becomes the return value; the flag is set only on True, so
        ' after a failed INSERT the next Grabar tries INSERT again instead of UPDATE.
        Dim resultado As Boolean = _bd.EjecutarSQL(sqlstring, False, True)

        If resultado Then _isondatabase = True

        Return resultado

    End Function


    Public Function Borrar() As Boolean

        Dim resultado As Boolean = False

        ' With no prior successful Leer or Grabar, nothing is sent and False is returned.
        If _isondatabase Then
            Dim sqlstring As String

            sqlstring = " DELETE CondicionPago "
            sqlstring = sqlstring & " WHERE  codpag = '" & SqlTexto(_codpag) & "'"

            ' The return value is whatever EjecutarSQL reports for the DELETE.
            resultado = _bd.EjecutarSQL(sqlstring, False, True)

        End If

        ' Cleared even when the DELETE returned False, so the next Grabar inserts.
        _isondatabase = False

        Return resultado

    End Function


End Class
