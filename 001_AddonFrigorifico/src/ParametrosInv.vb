' Holds the inventory settings kept in InvParametros and the per-year month values kept in
' InvPeriodos, and can fetch the server's current date. Leer fills the settings from the first row
' InvParametros returns, and Grabar writes them back with one UPDATE over the whole table.
' Leer_Periodo and Grabar_Periodo do the same for the InvPeriodos row whose año matches the año
' property. All four share one flag, _isondatabase, so Grabar_Periodo chooses UPDATE or INSERT
' from whichever of them ran last. Numeric values pass through Numero before being placed unquoted
' in SQL, and text values are quoted with apostrophes doubled.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Public Class ParametrosInv
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub
    ''' <summary>
    ''' Returns the trimmed text if it is an optional sign, digits and at most one decimal point
    ''' ("-2" and ".5" pass), and throws ArgumentException for anything else, including "", "1,5"
    ''' and Nothing. Every Numero call in Grabar, Grabar_Periodo and Leer_Periodo can therefore
    ''' abort before any SQL is sent.
    ''' </summary>
    Private Shared Function Numero(ByVal valor As String) As String
        Dim texto As String = If(valor, "").Trim()
        If Not Regex.IsMatch(texto, "^[-+]?(\d+\.?\d*|\.\d+)$") Then
            Throw New ArgumentException("Valor numérico no válido: " & texto)
        End If
        Return texto
    End Function
    Private _larfam As String
    Private _larsub As String
    Private _larart As String
    Private _manejaitem As String
    Private _coninven As String
    Private _conpedido As String
    Private _conventa As String
    ''' <summary>
    ''' moniva is the only setting held as a number. Leer converts it with CLng and Grabar writes it
    ''' with CStr, so it never passes through Numero.
    ''' </summary>
    Private _moniva As Long
    Private _cenxdetalle As String
    Private _modfecha As String
    Private _validaoc As String
    ''' <summary>
    ''' año selects the InvPeriodos row in Leer_Periodo and Grabar_Periodo, and Grabar also stores
    ''' it in InvParametros. It must be numeric text whenever any of these run.
    ''' </summary>
    Private _año As String
    Private _fecha As String
    Private _coment As String
    Private _version As String
    Private _firma1nombre As String
    Private _firma1cargo As String
    Private _firma1email As String
    Private _firma2nombre As String
    Private _firma2cargo As String
    Private _firma2email As String
    ''' <summary>
    ''' The twelve month values are held as text but must be numeric when saved, since
    ''' Grabar_Periodo passes each one through Numero.
    ''' </summary>
    Private _mes01 As String
    Private _mes02 As String
    Private _mes03 As String
    Private _mes04 As String
    Private _mes05 As String
    Private _mes06 As String
    Private _mes07 As String
    Private _mes08 As String
    Private _mes09 As String
    Private _mes10 As String
    Private _mes11 As String
    Private _mes12 As String
    Private _cuerpomailOC As String
    ''' <summary>
    ''' Created from the connection string in the constructor and used for every query and statement
    ''' of the class.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Shared by both pairs of methods: Leer, Leer_Periodo, Grabar and Grabar_Periodo all set it,
    ''' so its value reflects whichever ran last rather than one particular table.
    ''' </summary>
    Private _isondatabase As Boolean
    Private _ctaexistencia As String
    Public Property larfam() As String
        Get
            Return Me._larfam
        End Get
        Set(ByVal value As String)
            Me._larfam = value
        End Set
    End Property
    Public Property larsub() As String
        Get
            Return Me._larsub
        End Get
        Set(ByVal value As String)
            Me._larsub = value
        End Set
    End Property
    Public Property larart() As String
        Get
            Return Me._larart
        End Get
        Set(ByVal value As String)
            Me._larart = value
        End Set
    End Property
    Public Property manejaitem() As String
        Get
            Return Me._manejaitem
        End Get
        Set(ByVal value As String)
            Me._manejaitem = value
        End Set
    End Property
    Public Property coninven() As String
        Get
            Return Me._coninven
        End Get
        Set(ByVal value As String)
            Me._coninven = value
        End Set
    End Property
    Public Property conventa() As String
        Get
            Return Me._conventa
        End Get
        Set(ByVal value As String)
            Me._conventa = value
        End Set
    End Property
    Public Property conpedido() As String
        Get
            Return Me._conpedido
        End Get
        Set(ByVal value As String)
            Me._conpedido = value
        End Set
    End Property
    Public Property moniva() As Long
        Get
            Return Me._moniva
        End Get
        Set(ByVal value As Long)
            Me._moniva = value
        End Set
    End Property
    Public Property cenxdetalle() As String
        Get
            Return Me._cenxdetalle
        End Get
        Set(ByVal value As String)
            Me._cenxdetalle = value
        End Set
    End Property
    Public Property modfecha() As String
        Get
            Return Me._modfecha
        End Get
        Set(ByVal value As String)
            Me._modfecha = value
        End Set
    End Property
    Public Property validaoc() As String
        Get
            Return Me._validaoc
        End Get
        Set(ByVal value As String)
            Me._validaoc = value
        End Set
    End Property
    Public Property año() As String
        Get
            Return Me._año
        End Get
        Set(ByVal value As String)
            Me._año = value
        End Set
    End Property
    Public Property fecha() As String
        Get
            Return Me._fecha
        End Get
        Set(ByVal value As String)
            Me._fecha = value
        End Set
    End Property
    Public Property coment() As String
        Get
            Return Me._coment
        End Get
        Set(ByVal value As String)
            Me._coment = value
        End Set
    End Property
    Public Property mes01() As String
        Get
            Return Me._mes01
        End Get
        Set(ByVal value As String)
            Me._mes01 = value
        End Set
    End Property
    Public Property mes02() As String
        Get
            Return Me._mes02
        End Get
        Set(ByVal value As String)
            Me._mes02 = value
        End Set
    End Property
    Public Property mes03() As String
        Get
            Return Me._mes03
        End Get
        Set(ByVal value As String)
            Me._mes03 = value
        End Set
    End Property
    Public Property mes04() As String
        Get
            Return Me._mes04
        End Get
        Set(ByVal value As String)
            Me._mes04 = value
        End Set
    End Property
    Public Property mes05() As String
        Get
            Return Me._mes05
        End Get
        Set(ByVal value As String)
            Me._mes05 = value
        End Set
    End Property
    Public Property mes06() As String
        Get
            Return Me._mes06
        End Get
        Set(ByVal value As String)
            Me._mes06 = value
        End Set
    End Property
    Public Property mes07() As String
        Get
            Return Me._mes07
        End Get
        Set(ByVal value As String)
            Me._mes07 = value
        End Set
    End Property
    Public Property mes08() As String
        Get
            Return Me._mes08
        End Get
        Set(ByVal value As String)
            Me._mes08 = value
        End Set
    End Property
    Public Property mes09() As String
        Get
            Return Me._mes09
        End Get
        Set(ByVal value As String)
            Me._mes09 = value
        End Set
    End Property
    Public Property mes10() As String
        Get
            Return Me._mes10
        End Get
        Set(ByVal value As String)
            Me._mes10 = value
        End Set
    End Property
    Public Property mes11() As String
        Get
            Return Me._mes11
        End Get
        Set(ByVal value As String)
            Me._mes11 = value
        End Set
    End Property
    Public Property mes12() As String
        Get
            Return Me._mes12
        End Get
        Set(ByVal value As String)
            Me._mes12 = value
        End Set
    End Property
    Public Property version() As String
        Get
            Return Me._version
        End Get
        Set(ByVal value As String)
            Me._version = value
        End Set
    End Property
    Public Property firma1nombre() As String
        Get
            Return Me._firma1nombre
        End Get
        Set(ByVal value As String)
            Me._firma1nombre = value
        End Set
    End Property
    Public Property firma1cargo() As String
        Get
            Return Me._firma1cargo
        End Get
        Set(ByVal value As String)
            Me._firma1cargo = value
        End Set
    End Property
    Public Property firma1email() As String
        Get
            Return Me._firma1email
        End Get
        Set(ByVal value As String)
            Me._firma1email = value
        End Set
    End Property
    Public Property firma2nombre() As String
        Get
            Return Me._firma2nombre
        End Get
        Set(ByVal value As String)
            Me._firma2nombre = value
        End Set
    End Property
    Public Property firma2cargo() As String
        Get
            Return Me._firma2cargo
        End Get
        Set(ByVal value As String)
            Me._firma2cargo = value
        End Set
    End Property
    Public Property firma2email() As String
        Get
            Return Me._firma2email
        End Get
        Set(ByVal value As String)
            Me._firma2email = value
        End Set
    End Property
    Public Property cuerpomailOC() As String
        Get
            Return Me._cuerpomailOC
        End Get
        Set(ByVal value As String)
            Me._cuerpomailOC = value
        End Set
    End Property
    Public Property ctaexistencia() As String
        Get
            Return _ctaexistencia
        End Get
        Set(ByVal value As String)
            _ctaexistencia = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the server's current date into FechaSrv and returns True when the query yields a row.
    ''' A NULL value leaves FechaSrv unchanged but still returns True.
    ''' </summary>
    Public Function Fecha_Server() As Boolean
        Dim sql As String
        Dim trobo As Boolean

        ' CONVERT style 105 formats the date as dd-mm-yyyy text, which CDate then parses under the
        ' current culture.
        sql = "SELECT     CONVERT(varchar, GETDATE(), 105) AS fecha_servidor"
        Dim rdr As SqlDataReader = _bd.ObtenerDatos(sql)

        If rdr.Read Then
            If Not IsDBNull(rdr("fecha_servidor")) Then
                FechaSrv = CDate(rdr("fecha_servidor"))
            End If
            trobo = True
        Else
            trobo = False
        End If
        rdr.Close()

        Return trobo
    End Function

    ''' <summary>
    ''' Loads the settings from the first row of InvParametros. With no WHERE clause, the table is
    ''' expected to hold a single row. A NULL column leaves its field with the value it held before.
    ''' The flag ends True only when a row was read.
    ''' </summary>
    Public Function Leer() As Boolean
        Try
            Dim sql As String
            sql = " SELECT * FROM InvParametros "
            Dim rdr As SqlDataReader = _bd.ObtenerDatos(sql)

            If IsNothing(rdr) Then
                _isondatabase = False
                Return False
            End If

            If rdr.Read Then
                If Not IsDBNull(rdr("larfam")) Then _larfam = rdr("larfam")
                If Not IsDBNull(rdr("larsub")) Then _larsub = rdr("larsub")
                If Not IsDBNull(rdr("larart")) Then _larart = rdr("larart")
                If Not IsDBNull(rdr("manejaitem")) Then _manejaitem = rdr("manejaitem")
                If Not IsDBNull(rdr("conventa")) Then _conventa = rdr("conventa")
                ' CLng accepts any numeric column type and rounds a fractional value to the
                ' nearest whole number, with halves going to the even neighbour.
                If Not IsDBNull(rdr("moniva")) Then _moniva = CLng(rdr("moniva"))
                If Not IsDBNull(rdr("cenxdetalle")) Then _cenxdetalle = rdr("cenxdetalle")
                If Not IsDBNull(rdr("modfecha")) Then _modfecha = rdr("modfecha")
                If Not IsDBNull(rdr("validaoc")) Then _validaoc = rdr("validaoc")
                If Not IsDBNull(rdr("año")) Then _año = rdr("año")
                If Not IsDBNull(rdr("fecha")) Then _fecha = rdr("fecha")
                If Not IsDBNull(rdr("coment")) Then _coment = rdr("coment")
                If Not IsDBNull(rdr("version")) Then _version = rdr("version")
                If Not IsDBNull(rdr("firma1nombre")) Then _firma1nombre = rdr("firma1nombre")
                If Not IsDBNull(rdr("firma1cargo")) Then _firma1cargo = rdr("firma1cargo")
                If Not IsDBNull(rdr("firma1email")) Then _firma1email = rdr("firma1email")
                If Not IsDBNull(rdr("firma2nombre")) Then _firma2nombre = rdr("firma2nombre")
                If Not IsDBNull(rdr("firma2cargo")) Then _firma2cargo = rdr("firma2cargo")
                If Not IsDBNull(rdr("firma2email")) Then _firma2email = rdr("firma2email")
                If Not IsDBNull(rdr("cuerpomailOC")) Then _cuerpomailOC = rdr("cuerpomailOC")
                If Not IsDBNull(rdr("ctaexistencia")) Then _ctaexistencia = rdr("ctaexistencia")
                _isondatabase = True
                Leer = True
            Else
                _isondatabase = False
                Leer = False
            End If

            rdr.Close()
            _bd.CerrarBD()
        Catch ex As System.IndexOutOfRangeException
            MessageBox.Show("Campo " & ex.Message & " No existe ", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _isondatabase = False
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _isondatabase = False
        Finally
            ' CerrarBD runs here on every path, including the error paths that skip the earlier
            ' call.
            _bd.CerrarBD()
        End Try
    End Function
    ''' <summary>
    ''' Loads the month values of the year in año from InvPeriodos and sets the flag that
    ''' Grabar_Periodo uses to pick UPDATE or INSERT. The months are reset first, so a year with no
    ''' row or with NULL columns does not keep values from a year read earlier.
    ''' </summary>
    Public Function Leer_Periodo() As Boolean
        Me.mes01 = False
        Me.mes02 = False
        Me.mes03 = False
        Me.mes04 = False
        Me.mes05 = False
        Me.mes06 = False
        Me.mes07 = False
        Me.mes08 = False
        Me.mes09 = False
        Me.mes10 = False
        Me.mes11 = False
        Me.mes12 = False
        Dim sql As String
        ' año goes through Numero and is placed unquoted, so " 15 " gives WHERE año = 15. Empty or
        ' non-numeric text throws before the query runs.
        sql = " SELECT * FROM InvPeriodos WHERE año = " & Numero(Me.año)
        Dim rdr As SqlDataReader = _bd.ObtenerDatos(sql)

        ' Only the first row returned for the year is used.
        If rdr.Read Then
            If Not IsDBNull(rdr("mes01")) Then _mes01 = rdr("mes01")
            If Not IsDBNull(rdr("mes02")) Then _mes02 = rdr("mes02")
            If Not IsDBNull(rdr("mes03")) Then _mes03 = rdr("mes03")
            If Not IsDBNull(rdr("mes04")) Then _mes04 = rdr("mes04")
            If Not IsDBNull(rdr("mes05")) Then _mes05 = rdr("mes05")
            If Not IsDBNull(rdr("mes06")) Then _mes06 = rdr("mes06")
            If Not IsDBNull(rdr("mes07")) Then _mes07 = rdr("mes07")
            If Not IsDBNull(rdr("mes08")) Then _mes08 = rdr("mes08")
            If Not IsDBNull(rdr("mes09")) Then _mes09 = rdr("mes09")
            If Not IsDBNull(rdr("mes10")) Then _mes10 = rdr("mes10")
            If Not IsDBNull(rdr("mes11")) Then _mes11 = rdr("mes11")
            If Not IsDBNull(rdr("mes12")) Then _mes12 = rdr("mes12")
            _isondatabase = True
            Leer_Periodo = True
        Else
            ' When no row exists for the year, clearing the flag makes the next Grabar_Periodo
            ' insert a new row for año.
            _isondatabase = False
            Leer_Periodo = False
        End If
        rdr.Close()
    End Function
    ''' <summary>
    ''' Writes every setting field back to InvParametros in one UPDATE with no WHERE, so all rows
    ''' take these values and an empty table stays empty. manejaitem, conventa, cenxdetalle,
    ''' modfecha, validaoc and año must hold plain numbers, or Numero throws before anything is
    ''' sent. The method returns True and sets the flag once EjecutarSQL has been called, without
    ''' reading that call's result.
    ''' </summary>
    Public Function Grabar() As Boolean
        Dim sql As String
        sql = " UPDATE InvParametros "
        ' Each text value is quoted with its apostrophes doubled, so a'b is sent as 'a''b' and the
        ' apostrophe stays inside the literal.
        sql = sql & " SET    larfam = '" & Replace(Me.larfam, "'", "''") & "'"
        sql = sql & "       ,larsub = '" & Replace(Me.larsub, "'", "''") & "'"
        sql = sql & "       ,larart = '" & Replace(Me.larart, "'", "''") & "'"
        sql = sql & "       ,manejaitem = " & Numero(Me.manejaitem)
        sql = sql & "       ,conventa = " & Numero(Me.conventa)
        ' CStr of a Long yields only digits and an optional minus sign, so it is placed in the SQL
        ' without a Numero check.
        sql = sql & "       ,moniva = " & CStr(Me.moniva)
        sql = sql & "       ,cenxdetalle = " & Numero(Me.cenxdetalle)
        sql = sql & "       ,modfecha = " & Numero(Me.modfecha)
        sql = sql & "       ,validaoc = " & Numero(Me.validaoc)
        sql = sql & "       ,año = " & Numero(Me.año)
        sql = sql & "       ,fecha = '" & Replace(Me.fecha, "'", "''") & "'"
        sql = sql & "       ,coment = '" & Replace(Me.coment, "'", "''") & "'"
        sql = sql & "       ,firma1nombre = '" & Replace(Me.firma1nombre, "'", "''") & "'"
        sql = sql & "       ,firma1cargo = '" & Replace(Me.firma1cargo, "'", "''") & "'"
        sql = sql & "       ,firma1email = '" & Replace(Me.firma1email, "'", "''") & "'"
        sql = sql & "       ,firma2nombre = '" & Replace(Me.firma2nombre, "'", "''") & "'"
        sql = sql & "       ,firma2cargo = '" & Replace(Me.firma2cargo, "'", "''") & "'"
        sql = sql & "       ,firma2email = '" & Replace(Me.firma2email, "'", "''") & "'"
        sql = sql & "       ,ctaexistencia = '" & Replace(Me.ctaexistencia, "'", "''") & "'"
        _bd.EjecutarSQL(sql, False, True)
        _isondatabase = True
        Return True
    End Function
    ''' <summary>
    ''' Stores the twelve month values for año, updating its InvPeriodos row when the flag is True
    ''' and inserting one otherwise. Because the flag is shared, Leer_Periodo should run for the
    ''' same año just before this call. After Leer or Grabar the flag is True, so an UPDATE is sent
    ''' even when InvPeriodos has no row for that year, and it then changes nothing.
    ''' </summary>
    Public Function Grabar_Periodo() As Boolean
        Dim sql As String
        If _isondatabase Then
            sql = " UPDATE InvPeriodos "
            sql = sql & " SET    mes01 = " & Numero(Me.mes01)
            sql = sql & ",          mes02 = " & Numero(Me.mes02)
            sql = sql & ",          mes03 = " & Numero(Me.mes03)
            sql = sql & ",          mes04 = " & Numero(Me.mes04)
            sql = sql & ",          mes05 = " & Numero(Me.mes05)
            sql = sql & ",          mes06 = " & Numero(Me.mes06)
            sql = sql & ",          mes07 = " & Numero(Me.mes07)
            sql = sql & ",          mes08 = " & Numero(Me.mes08)
            sql = sql & ",          mes09 = " & Numero(Me.mes09)
            sql = sql & ",          mes10 = " & Numero(Me.mes10)
            sql = sql & ",          mes11 = " & Numero(Me.mes11)
            sql = sql & ",          mes12 = " & Numero(Me.mes12)
            ' logmod records login_id. fecmod is the client's current date as ShortDateString text
            ' in the current culture, not the server clock, so its format depends on the machine
            ' running the code.
            sql = sql & ",          logmod = '" & Replace(login_id, "'", "''") & "'"
            sql = sql & ",          fecmod = '" & Now.ToShortDateString & "'"
            sql = sql & " WHERE año = " & Numero(Me.año)
        Else
            ' On insert, the creation columns loging and fecing and the modification columns
            ' logmod and fecmod all receive the same login and the same client date.
            sql = " INSERT INTO InvPeriodos ( "
            sql = sql & "        año "
            sql = sql & "       ,mes01 "
            sql = sql & "       ,mes02 "
            sql = sql & "       ,mes03 "
            sql = sql & "       ,mes04 "
            sql = sql & "       ,mes05 "
            sql = sql & "       ,mes06 "
            sql = sql & "       ,mes07 "
            sql = sql & "       ,mes08 "
            sql = sql & "       ,mes09 "
            sql = sql & "       ,mes10 "
            sql = sql & "       ,mes11 "
            sql = sql & "       ,mes12 "
            sql = sql & ",          loging "
            sql = sql & ",          fecing "
            sql = sql & ",          logmod "
            sql = sql & ",          fecmod "
            sql = sql & ")"
            sql = sql & " VALUES ( "
            sql = sql & "          " & Numero(Me.año)
            sql = sql & "         ," & Numero(Me.mes01)
            sql = sql & "         ," & Numero(Me.mes02)
            sql = sql & "         ," & Numero(Me.mes03)
            sql = sql & "         ," & Numero(Me.mes04)
            sql = sql & "         ," & Numero(Me.mes05)
            sql = sql & "         ," & Numero(Me.mes06)
            sql = sql & "         ," & Numero(Me.mes07)
            sql = sql & "         ," & Numero(Me.mes08)
            sql = sql & "         ," & Numero(Me.mes09)
            sql = sql & "         ," & Numero(Me.mes10)
            sql = sql & "         ," & Numero(Me.mes11)
            sql = sql & "         ," & Numero(Me.mes12)
            sql = sql & ",          '" & Replace(login_id, "'", "''") & "'"
            sql = sql & ",          '" & Now.ToShortDateString & "'"
            sql = sql & ",          '" & Replace(login_id, "'", "''") & "'"
            sql = sql & ",          '" & Now.ToShortDateString & "'"
            sql = sql & " )"
        End If
        ' As in Grabar, the flag is set and True is returned once EjecutarSQL has been called. A
        ' following Grabar_Periodo on the same instance therefore sends an UPDATE for año.
        _bd.EjecutarSQL(sql, False, True)
        _isondatabase = True
        Return True
    End Function
End Class
