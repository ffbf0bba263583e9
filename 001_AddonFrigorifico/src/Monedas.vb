' Loads and saves one currency of conMonedas and records its exchange rate for a date in
' conParidades, building each statement as text. Numeric keys and amounts pass through Numero,
' which rejects anything that is not a plain decimal. Text values have apostrophes doubled before
' being quoted. For an existing currency, Leer must run before Grabar, because the flag it sets
' chooses UPDATE. GrabarParidad decides on its own by querying conParidades first.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
''' <summary>
''' Holds one currency row of conMonedas and, through GrabarParidad, its exchange rate for one date
''' in conParidades. Leer sets the flag that picks UPDATE or INSERT in Grabar; GrabarParidad looks
''' for the rate's own row.
''' </summary>
Public Class Monedas

    Private _codmon As String
    Private _nommon As String
    Private _sigmon As String
    Private _mandec As String
    Private _monpar As String
    Private _fecpar As String
    Private _bd As BD

    ''' <summary>
    ''' Set only by Leer after a row is found and by Grabar after a successful execution. A new
    ''' instance starts False, so Grabar inserts unless Leer found the row first.
    ''' </summary>
    Private _isondatabase As Boolean

    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Returns the trimmed text when it is an optional sign followed by digits with at most one
    ''' decimal point, and throws ArgumentException otherwise. For example, " 7 " gives "7", and
    ''' "-3.5" and ".5" pass, while "", "1,5" and "1e3" throw. Nothing is treated as "" and so
    ''' throws too.
    ''' </summary>
    Private Shared Function Numero(ByVal valor As String) As String
        Dim texto As String = If(valor, "").Trim()
        If Not Regex.IsMatch(texto, "^[-+]?(\d+\.?\d*|\.\d+)$") Then
            Throw New ArgumentException("Valor numérico no válido: " & texto)
        End If
        Return texto
    End Function

    Public Property codmon() As String
        Get
            Return _codmon
        End Get
        Set(ByVal value As String)
            _codmon = value
        End Set
    End Property

    Public Property nommon() As String
        Get
            Return _nommon
        End Get
        Set(ByVal value As String)
            _nommon = value
        End Set
    End Property

    Public Property sigmon() As String
        Get
            Return _sigmon
        End Get
        Set(ByVal value As String)
            _sigmon = value
        End Set
    End Property

    Public Property mandec() As String
        Get
            Return _mandec
        End Get
        Set(ByVal value As String)
            _mandec = value
        End Set
    End Property

    Public Property monpar() As String
        Get
            Return _monpar
        End Get
        Set(ByVal value As String)
            _monpar = value
        End Set
    End Property

    Public Property fecpar() As String
        Get
            Return _fecpar
        End Get
        Set(ByVal value As String)
            _fecpar = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when codmon is non-empty and conMonedas holds a matching row; Nothing
    ''' compares equal to "" in VB, so it also skips the query. The flag is cleared first, so a
    ''' failed lookup leaves Grabar on its INSERT path.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim sql As String
        Dim trobo As Boolean

        _isondatabase = False
        trobo = False

        sql = " SELECT * FROM conMonedas "

        If _codmon <> "" Then
            sql = sql & "WHERE codmon = " & Numero(_codmon)
            Dim rdr As SqlDataReader = _bd.ObtenerDatos(sql)
            ' A missing reader counts as not found and leaves the flag False.
            If IsNothing(rdr) Then Return False

            If rdr.Read Then
                _nommon = rdr("nommon")
                _sigmon = rdr("sigmon")
                _mandec = rdr("mandec")

                _isondatabase = True
                trobo = True
            End If

            rdr.Close()
        End If

        Return trobo
    End Function

    ''' <summary>
    ''' Sends one UPDATE or INSERT through EjecutarSQL and returns its result. After a successful
    ''' insert the flag is set, so a second Grabar on the same instance updates rather than
    ''' inserting codmon again.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim sql As String

        If _isondatabase Then
            sql = " UPDATE conMonedas "
            sql = sql & " SET    nommon = '" & Replace(_nommon, "'", "''") & "'"
            sql = sql & "       ,sigmon = '" & Replace(_sigmon, "'", "''") & "'"
            sql = sql & "       ,mandec = '" & Replace(_mandec, "'", "''") & "'"
            sql = sql & " WHERE  codmon = " & Numero(_codmon)
        Else
            sql = " INSERT INTO conMonedas (codmon "
            sql = sql & "                   ,nommon "
            sql = sql & "                   ,sigmon "
            sql = sql & "                   ,mandec "
            sql = sql & ")"
            sql = sql & " VALUES ( " & Numero(_codmon)
            sql = sql & "         ,'" & Replace(_nommon, "'", "''") & "'"
            sql = sql & "         ,'" & Replace(_sigmon, "'", "''") & "'"
            sql = sql & "         ,'" & Replace(_mandec, "'", "''") & "'"
            sql = sql & " )"
        End If

        Grabar = _bd.EjecutarSQL(sql, False, True)
        If Grabar Then _isondatabase = True
    End Function

    ''' <summary>
    ''' Writes monpar for codmon and fecpar, stamping login_id and the server's GETDATE() into the
    ''' audit columns. CDate(_fecpar) and Numero(_codmon) run before any SQL, so an unparsable date
    ''' or key throws with nothing written.
    ''' </summary>
    Public Function GrabarParidad() As Boolean
        Dim sql As String

        ' The rate is updated when conParidades already holds a row for codmon and fecpar, and
        ' added otherwise.
        If Tabla("SELECT monpar FROM conParidades WHERE codmon = @p0 AND fecpar = @p1", CInt(Numero(_codmon)), CDate(_fecpar)).Rows.Count > 0 Then
            sql = " UPDATE conParidades "
            ' Prefixing "0" lets an empty or Nothing monpar store 0 and turns ".5" into "0.5". A
            ' value such as "12.5" becomes "012.5", which is still the same number.
            sql = sql & " SET    monpar = " & Numero("0" & _monpar)
            sql = sql & "       ,logmod = '" & Replace(login_id, "'", "''") & "'"
            sql = sql & "       ,fecmod = GETDATE()"
            sql = sql & " WHERE  codmon = " & Numero(_codmon)
            sql = sql & " AND  fecpar = '" & Replace(_fecpar, "'", "''") & "'"
        Else
            sql = " INSERT INTO conParidades (codmon "
            sql = sql & "                   ,fecpar "
            sql = sql & "                   ,monpar "
            sql = sql & "                   ,loging "
            sql = sql & "                   ,fecing "
            sql = sql & "                   ,logmod "
            sql = sql & "                   ,fecmod "
            sql = sql & ")"
            sql = sql & " VALUES ( " & Numero(_codmon)
            sql = sql & "         ,'" & Replace(_fecpar, "'", "''") & "'"
            sql = sql & "         ," & Numero("0" & _monpar)
            sql = sql & "         ,'" & Replace(login_id, "'", "''") & "'"
            sql = sql & "         , GETDATE()"
            sql = sql & "         ,'" & Replace(login_id, "'", "''") & "'"
            sql = sql & "         , GETDATE()"
            sql = sql & " )"
        End If

        Return _bd.EjecutarSQL(sql, False, True)
    End Function

End Class
