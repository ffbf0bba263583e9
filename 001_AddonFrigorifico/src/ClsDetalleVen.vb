''' <summary>
''' Holds one sales detail line (rows of the VenDetalle table) as mostly string fields and moves it
''' between those fields and SQL Server through a BD object built from the connection string. The
''' read methods run a query or stored procedure and take only the first row. They copy its non-null
''' columns into the fields, turning decimal commas into points so the values can later be written
''' back into SQL text, and set _isondatabase to whether a row came back. Grabar_Detalle,
''' Borrar_Detalle and Anular_Detalle build an exec call by concatenating the fields, with the
''' procedure chosen from Operatoria, and return what EjecutarSQL returns. Numeric arguments pass
''' through ValorNumerico, which throws before anything reaches the server when a value is not an
''' invariant-culture number, and text arguments have their quotes replaced.
''' </summary>
Public Class ClsDetalleVen
    ''' <summary>
    ''' Numeric values are kept as strings and pasted into SQL text as they stand, so they must use
    ''' "." as the decimal separator; the read methods convert "," to "." for this reason.
    ''' </summary>
    Private _numinv, _numlin, _codfam, _codsub, _codart, _nomart As String
    Private _codbus, _coduni, _codloc, _cantidad, _salcan As String
    Private _saltot, _unialt, _canalt, _preuni, _pretot As String
    Private _preuniadi, _pretotadi, _boddes, _glolin, _codbod As String
    Private _costo, _docref, _fecent, _fecdoc, _numlinorden As String
    Private _Operatoria, _Grudoc, _tipo_anu, _descuento, _porcdescuento, _adicional, _porcadicional As String
    Private _codcen, _codana, _tip_adicional, _np As String
    ''' <summary>
    ''' _isondatabase is set by each database method: True when a read finds a row or a save
    ''' succeeds, False when a read finds none or a delete or annulment succeeds.
    ''' </summary>
    Private _bd As BD, _isondatabase As Boolean, _preunibruto As String, _saldoGral As String, _stockGral As String
    ''' <summary>
    ''' Left at DateTime.MinValue unless assigned, and Grabar_Detalle formats it whether or not it
    ''' was set.
    ''' </summary>
    Private _fechacosto As DateTime
    Private _costoBodega As String
    Private _stockBodega As String
    Private _idlinea As String
    ''' <summary>
    ''' Sent as an integer in Grabar_Detalle and as the last argument of Borrar_Detalle;
    ''' Anular_Detalle does not use it.
    ''' </summary>
    Private _saltarstock As Integer
    Private _imp_base As String
    Private _imp_variable As String

    ''' <summary>
    ''' Creates the BD object that every query uses. costoBodega and imp_base receive the Integer 0,
    ''' which VB's implicit conversion stores as "0", and imp_variable copies that "0". Every other
    ''' string field stays Nothing, so the fields that Grabar_Detalle trims or converts must be
    ''' assigned before it is called.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
        costoBodega = 0
        idlinea = ""
        saltarstock = 0
        imp_base = 0
        imp_variable = imp_base
    End Sub
    Public Property idlinea() As String
        Get
            Return _idlinea
        End Get
        Set(ByVal value As String)
            _idlinea = value
        End Set
    End Property
    Public Property numinv() As String
        Get
            Return _numinv
        End Get
        Set(ByVal Value As String)
            _numinv = Value
        End Set
    End Property

    Public Property Grudoc() As String
        Get
            Return _Grudoc
        End Get
        Set(ByVal Value As String)
            _Grudoc = Value
        End Set
    End Property
    ''' <summary>
    ''' Sent by Grabar_Detalle as quoted text with its single quotes doubled, with no date parsing.
    ''' </summary>
    Public Property fecdoc() As String
        Get
            Return _fecdoc
        End Get
        Set(ByVal fecha As String)
            _fecdoc = fecha
        End Set
    End Property
    ''' <summary>
    ''' Picks the stored procedure. "=" and "+" map to different suffixes in Grabar_Detalle (N, A)
    ''' and Borrar_Detalle (N, R), and any other value takes the remaining suffix.
    ''' </summary>
    Public Property Operatoria() As String
        Get
            Return _Operatoria
        End Get
        Set(ByVal Value As String)
            _Operatoria = Value
        End Set
    End Property
    Public Property numlin() As String
        Get
            Return _numlin
        End Get
        Set(ByVal Value As String)
            _numlin = Value
        End Set
    End Property
    ''' <summary>
    ''' Used as the numlin filter in Leer_Articulo_Orden and converted with CInt in Grabar_Detalle,
    ''' so it must hold an integer there or an InvalidCastException is raised.
    ''' </summary>
    Public Property numlinorden() As String
        Get
            Return (_numlinorden)
        End Get
        Set(ByVal Value As String)
            _numlinorden = Value
        End Set
    End Property
    Public Property codfam() As String
        Get
            Return _codfam
        End Get
        Set(ByVal Value As String)
            _codfam = Value
        End Set
    End Property
    Public Property codsub() As String
        Get
            Return _codsub
        End Get
        Set(ByVal Value As String)
            _codsub = Value
        End Set
    End Property
    Public Property codart() As String
        Get
            Return _codart
        End Get
        Set(ByVal Value As String)
            _codart = Value
        End Set
    End Property
    Public Property nomart() As String
        Get
            Return _nomart
        End Get
        Set(ByVal Value As String)
            _nomart = Value
        End Set
    End Property
    Public Property codbus() As String
        Get
            Return _codbus
        End Get
        Set(ByVal Value As String)
            _codbus = Value
        End Set
    End Property
    Public Property fecent() As String
        Get
            Return _fecent
        End Get
        Set(ByVal Value As String)
            _fecent = Value
        End Set
    End Property
    Public Property coduni() As String
        Get
            Return _coduni
        End Get
        Set(ByVal Value As String)
            _coduni = Value
        End Set
    End Property
    Public Property cantidad() As String
        Get
            Return _cantidad
        End Get
        Set(ByVal Value As String)
            _cantidad = Value
        End Set
    End Property
    Public Property salcan() As String
        Get
            Return _salcan
        End Get
        Set(ByVal Value As String)
            _salcan = Value
        End Set
    End Property
    Public Property saltot() As String
        Get
            Return _saltot
        End Get
        Set(ByVal Value As String)
            _saltot = Value
        End Set
    End Property
    Public Property unialt() As String
        Get
            Return _unialt
        End Get
        Set(ByVal Value As String)
            _unialt = Value
        End Set
    End Property
    Public Property canalt() As String
        Get
            Return _canalt
        End Get
        Set(ByVal Value As String)
            _canalt = Value
        End Set
    End Property
    ''' <summary>
    ''' Sent through CInt and again through ValorNumericoCero in Grabar_Detalle, and with a "0"
    ''' prefix in Borrar_Detalle and Anular_Detalle.
    ''' </summary>
    Public Property codbod() As String
        Get
            Return _codbod
        End Get
        Set(ByVal Value As String)
            _codbod = Value
        End Set
    End Property
    Public Property codloc() As String
        Get
            Return _codloc
        End Get
        Set(ByVal Value As String)
            _codloc = Value
        End Set
    End Property
    Public Property preuni() As String
        Get
            Return _preuni
        End Get
        Set(ByVal Value As String)
            _preuni = Value
        End Set
    End Property
    Public Property preuniadi() As String
        Get
            Return _preuniadi
        End Get
        Set(ByVal Value As String)
            _preuniadi = Value
        End Set
    End Property
    Public Property costo() As String
        Get
            Return _costo
        End Get
        Set(ByVal Value As String)
            _costo = Value
        End Set
    End Property
    Public Property pretot() As String
        Get
            Return _pretot
        End Get
        Set(ByVal Value As String)
            _pretot = Value
        End Set
    End Property
    Public Property pretotadi() As String
        Get
            Return _pretotadi
        End Get
        Set(ByVal Value As String)
            _pretotadi = Value
        End Set
    End Property
    Public Property boddes() As String
        Get
            Return _boddes
        End Get
        Set(ByVal Value As String)
            _boddes = Value
        End Set
    End Property
    Public Property glolin() As String
        Get
            Return _glolin
        End Get
        Set(ByVal Value As String)
            _glolin = Value
        End Set
    End Property
    Public Property docref() As String
        Get
            Return _docref
        End Get
        Set(ByVal Value As String)
            _docref = Value
        End Set
    End Property
    Public Property tipo_anu() As String
        Get
            Return _tipo_anu
        End Get
        Set(ByVal Value As String)
            _tipo_anu = Value
        End Set
    End Property
    Public Property descuento() As String
        Get
            Return _descuento
        End Get
        Set(ByVal Value As String)
            _descuento = Value
        End Set
    End Property
    Public Property porcdescuento() As String
        Get
            Return _porcdescuento
        End Get
        Set(ByVal Value As String)
            _porcdescuento = Value
        End Set
    End Property
    Public Property adicional() As String
        Get
            Return _adicional
        End Get
        Set(ByVal Value As String)
            _adicional = Value
        End Set
    End Property
    Public Property porcadicional() As String
        Get
            Return _porcadicional
        End Get
        Set(ByVal Value As String)
            _porcadicional = Value
        End Set
    End Property
    Public Property codcen() As String
        Get
            Return _codcen
        End Get
        Set(ByVal Value As String)
            _codcen = Value
        End Set
    End Property
    Public Property codana() As String
        Get
            Return _codana
        End Get
        Set(ByVal Value As String)
            _codana = Value
        End Set
    End Property
    Public Property tip_adicional() As String
        Get
            Return _tip_adicional
        End Get
        Set(ByVal Value As String)
            _tip_adicional = Value
        End Set
    End Property
    ''' <summary>
    ''' Grabar_Detalle replaces any value that IsNumeric rejects, including Nothing and "", with 0.
    ''' </summary>
    Public Property preunibruto() As String
        Get
            Return _preunibruto
        End Get
        Set(ByVal Value As String)
            _preunibruto = Value
        End Set
    End Property
    Public Property saldoGral() As String
        Get
            Return _saldoGral
        End Get
        Set(ByVal Value As String)
            _saldoGral = Value
        End Set
    End Property
    Public Property stockGral() As String
        Get
            Return _stockGral
        End Get
        Set(ByVal value As String)
            _stockGral = value
        End Set
    End Property
    ''' <summary>
    ''' Converted with CLng in Grabar_Detalle, so it must convert to a whole number.
    ''' </summary>
    Public Property np() As String
        Get
            Return _np
        End Get
        Set(ByVal Value As String)
            _np = Value
        End Set
    End Property
    Public Property fechacosto() As DateTime
        Get
            Return _fechacosto
        End Get
        Set(ByVal value As DateTime)
            _fechacosto = value
        End Set
    End Property
    Public Property costoBodega() As String
        Get
            Return _costoBodega
        End Get
        Set(ByVal value As String)
            _costoBodega = value
        End Set
    End Property
    Public Property stockBodega() As String
        Get
            Return _stockBodega
        End Get
        Set(ByVal value As String)
            _stockBodega = value
        End Set
    End Property

    ''' <summary>
    ''' Integer, so Grabar_Detalle and Borrar_Detalle can send it with CStr without validation.
    ''' </summary>
    Public Property saltarstock() As Integer
        Get
            Return _saltarstock
        End Get
        Set(ByVal value As Integer)
            _saltarstock = value
        End Set
    End Property
    Public Property imp_base As String
        Get
            Return _imp_base
        End Get
        Set(ByVal value As String)
            _imp_base = value
        End Set
    End Property

    Public Property imp_variable As String
        Get
            Return _imp_variable
        End Get
        Set(ByVal value As String)
            _imp_variable = value
        End Set
    End Property

    ''' <summary>
    ''' Validates a value before it is concatenated into SQL. Nothing and "" come back unchanged, a
    ''' parsable number comes back as the same text, and anything else raises a FormatException, so
    ''' a bad field stops the command before the server sees it.
    ''' </summary>
    Private Shared Function ValorNumerico(ByVal valor As String) As String
        If String.IsNullOrEmpty(valor) Then Return valor
        Dim numero As Decimal
        ' NumberStyles.Float with the invariant culture accepts surrounding spaces, a leading
        ' sign, a "." decimal point and an exponent, but no thousands separator. For example
        ' "-12.5" and "1e3" pass, while "12,5" and "1,000" throw.
        If Not Decimal.TryParse(valor, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            Throw New FormatException("Valor numérico no válido: " & valor)
        End If
        ' The original text is returned, not the parsed Decimal, so "1e3" reaches SQL as 1e3 and "
        ' 5 " keeps its spaces.
        Return valor
    End Function

    ''' <summary>
    ''' ValorNumerico for an argument that may be empty: Nothing and "" are sent as 0, any other
    ''' value as ValorNumerico returns it, so a negative value stays a single literal.
    ''' </summary>
    Private Shared Function ValorNumericoCero(ByVal valor As String) As String
        If String.IsNullOrEmpty(valor) Then Return "0"
        Return ValorNumerico(valor)
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays one SQL string literal; for example d'a becomes
    ''' d''a.
    ''' </summary>
    Private Shared Function ValorTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Looks up the balance of the article codbus against the document docref through
    ''' sp_invSaldo_Art_Orden and stores it in salcan. It returns True only when the procedure
    ''' yields a row.
    ''' </summary>
    Public Function Busca_Articulo_Orden() As Boolean
        Dim SQL As String, _drDatos As SqlClient.SqlDataReader
        SQL = "exec sp_invSaldo_Art_Orden "
        SQL = SQL & ValorNumerico(_docref)
        SQL = SQL & ", '" & Replace(_codbus, "'", "''") & "'"
        _drDatos = _bd.obtenerDatos(SQL)
        If _drDatos.Read = True Then
            ' Only the first row is read. salcan keeps its previous value when no row comes back.
            _salcan = _drDatos.Item("salcan")
            _isondatabase = True
            Busca_Articulo_Orden = True
        Else
            _isondatabase = False
            Busca_Articulo_Orden = False
        End If
        _drDatos.Close()
    End Function

    ''' <summary>
    ''' Same pattern as Busca_Articulo_Orden, but keyed by the store codbod through
    ''' sp_invSaldo_Art_Bodega, and it fills saltot instead.
    ''' </summary>
    Public Function Busca_Articulo_Bodega() As Boolean
        Dim SQL As String, _drDatos As SqlClient.SqlDataReader
        SQL = "exec sp_invSaldo_Art_Bodega "
        SQL = SQL & ValorNumerico(_codbod)
        SQL = SQL & ", '" & Replace(_codbus, "'", "''") & "'"
        _drDatos = _bd.obtenerDatos(SQL)
        If _drDatos.Read = True Then
            _saltot = _drDatos.Item("saltot")
            _isondatabase = True
            Busca_Articulo_Bodega = True
        Else
            _isondatabase = False
            Busca_Articulo_Bodega = False
        End If
        _drDatos.Close()
    End Function
    ''' <summary>
    ''' Loads the VenDetalle row with coddoc 6, numinv equal to docref, the same codbus and numlin
    ''' equal to numlinorden into this object's fields.
    ''' </summary>
    Public Function Leer_Articulo_Orden() As Boolean
        Dim SQL As String, _drDatos As SqlClient.SqlDataReader
        SQL = " SELECT * FROM venDetalle "
        SQL = SQL & " WHERE coddoc = 6"
        SQL = SQL & " AND   numinv = " & ValorNumerico(_docref)
        SQL = SQL & " AND   codbus = '" & Replace(_codbus, "'", "''") & "'"
        SQL = SQL & " AND   numlin = " & ValorNumerico(_numlinorden)
        _drDatos = _bd.obtenerDatos(SQL)
        If _drDatos.Read = True Then
            ' A column that is NULL leaves the matching field at its previous value, so fields set
            ' before the call can survive the read.
            If Not IsDBNull(_drDatos.Item("numlin")) Then _numlin = _drDatos.Item("numlin")
            If Not IsDBNull(_drDatos.Item("codfam")) Then _codfam = _drDatos.Item("codfam")
            If Not IsDBNull(_drDatos.Item("codsub")) Then _codsub = _drDatos.Item("codsub")
            If Not IsDBNull(_drDatos.Item("codart")) Then _codart = _drDatos.Item("codart")
            If Not IsDBNull(_drDatos.Item("codbus")) Then _codbus = _drDatos.Item("codbus")
            If Not IsDBNull(_drDatos.Item("fecent")) Then _fecent = _drDatos.Item("fecent")
            If Not IsDBNull(_drDatos.Item("coduni")) Then _coduni = _drDatos.Item("coduni")
            ' The reader value is converted to text with the current culture, so a decimal 12.5
            ' read as "12,5" on a comma culture is stored as "12.5", which ValorNumerico later
            ' accepts.
            If Not IsDBNull(_drDatos.Item("cantidad")) Then _cantidad = Replace(_drDatos.Item("cantidad"), ",", ".")
            If Not IsDBNull(_drDatos.Item("salcan")) Then _salcan = Replace(_drDatos.Item("salcan"), ",", ".")
            If Not IsDBNull(_drDatos.Item("unialt")) Then _unialt = _drDatos.Item("unialt")
            If Not IsDBNull(_drDatos.Item("canalt")) Then _canalt = Replace(_drDatos.Item("canalt"), ",", ".")
            If Not IsDBNull(_drDatos.Item("preuni")) Then _preuni = Replace(_drDatos.Item("preuni"), ",", ".")
            If Not IsDBNull(_drDatos.Item("pretot")) Then _pretot = Replace(_drDatos.Item("pretot"), ",", ".")
            If Not IsDBNull(_drDatos.Item("preuniadi")) Then _preuniadi = Replace(_drDatos.Item("preuniadi"), ",", ".")
            If Not IsDBNull(_drDatos.Item("pretotadi")) Then _pretotadi = Replace(_drDatos.Item("pretotadi"), ",", ".")
            If Not IsDBNull(_drDatos.Item("codbod")) Then _codbod = _drDatos.Item("codbod")
            If Not IsDBNull(_drDatos.Item("boddes")) Then _boddes = _drDatos.Item("boddes")
            ' numlinorden is overwritten with the row's own numlinorden column, not with the value
            ' that was matched against numlin.
            If Not IsDBNull(_drDatos.Item("numlinorden")) Then _numlinorden = _drDatos.Item("numlinorden")
            If Not IsDBNull(_drDatos.Item("glolin")) Then _glolin = _drDatos.Item("glolin")

            _isondatabase = True
            Leer_Articulo_Orden = True
        Else
            _isondatabase = False
            Leer_Articulo_Orden = False
        End If
        _drDatos.Close()
    End Function

    ''' <summary>
    ''' Loads the first VenDetalle row of the document identified by codigodoc, numinv and Grudoc.
    ''' It returns False without querying when numinv is empty.
    ''' </summary>
    Public Function Leer_Detalle() As Boolean
        Dim SQL As String, _drDatos As SqlClient.SqlDataReader
        SQL = " SELECT * FROM VenDetalle "
        ' The SQL text is built before the numinv check, so an invalid codigodoc, numinv or Grudoc
        ' throws even when the query is then skipped.
        SQL = SQL & " WHERE coddoc = " & ValorNumerico(codigodoc)
        SQL = SQL & " AND   numinv = " & ValorNumerico(_numinv)
        SQL = SQL & " And grudoc = " & ValorNumerico(_Grudoc)
        ' Nothing compares equal to "" in VB, so a Nothing numinv also skips the query, leaving
        ' _isondatabase unchanged and the result False.
        If _numinv <> "" Then
            _drDatos = _bd.obtenerDatos(SQL)
            ' There is no ORDER BY, so with several lines the row loaded is whichever the server
            ' returns first.
            If _drDatos.Read = True Then

                ' Unlike Leer_Articulo_Orden, this method reads nomart and does not touch
                ' numlinorden.
                If Not IsDBNull(_drDatos.Item("numlin")) Then _numlin = _drDatos.Item("numlin")
                If Not IsDBNull(_drDatos.Item("codfam")) Then _codfam = _drDatos.Item("codfam")
                If Not IsDBNull(_drDatos.Item("codsub")) Then _codsub = _drDatos.Item("codsub")
                If Not IsDBNull(_drDatos.Item("codart")) Then _codart = _drDatos.Item("codart")
                If Not IsDBNull(_drDatos.Item("nomart")) Then _nomart = _drDatos.Item("nomart")
                If Not IsDBNull(_drDatos.Item("codbus")) Then _codbus = _drDatos.Item("codbus")
                If Not IsDBNull(_drDatos.Item("fecent")) Then _fecent = _drDatos.Item("fecent")
                If Not IsDBNull(_drDatos.Item("coduni")) Then _coduni = _drDatos.Item("coduni")
                If Not IsDBNull(_drDatos.Item("cantidad")) Then _cantidad = Replace(_drDatos.Item("cantidad"), ",", ".")
                If Not IsDBNull(_drDatos.Item("salcan")) Then _salcan = Replace(_drDatos.Item("salcan"), ",", ".")
                If Not IsDBNull(_drDatos.Item("unialt")) Then _unialt = _drDatos.Item("unialt")
                If Not IsDBNull(_drDatos.Item("canalt")) Then _canalt = Replace(_drDatos.Item("canalt"), ",", ".")
                If Not IsDBNull(_drDatos.Item("preuni")) Then _preuni = Replace(_drDatos.Item("preuni"), ",", ".")
                If Not IsDBNull(_drDatos.Item("pretot")) Then _pretot = Replace(_drDatos.Item("pretot"), ",", ".")
                If Not IsDBNull(_drDatos.Item("preuniadi")) Then _preuniadi = Replace(_drDatos.Item("preuniadi"), ",", ".")
                If Not IsDBNull(_drDatos.Item("pretotadi")) Then _pretotadi = Replace(_drDatos.Item("pretotadi"), ",", ".")
                If Not IsDBNull(_drDatos.Item("codbod")) Then _codbod = _drDatos.Item("codbod")
                If Not IsDBNull(_drDatos.Item("boddes")) Then _boddes = _drDatos.Item("boddes")
                If Not IsDBNull(_drDatos.Item("glolin")) Then _glolin = _drDatos.Item("glolin")

                _isondatabase = True
                Leer_Detalle = True
            Else
                _isondatabase = False
                Leer_Detalle = False
            End If
            _drDatos.Close()
        End If
    End Function

    ''' <summary>
    ''' Writes this line through one of three sp_VenGrabar_Detalle procedures. The argument order in
    ''' the text must match the procedure's parameter order exactly, and _isondatabase is set to the
    ''' result of EjecutarSQL.
    ''' </summary>
    Public Function Grabar_Detalle() As Boolean
        Dim SQL As String
        ' "=" selects _N and "+" selects _A. Any other value, including Nothing, selects _R.
        Select Case _Operatoria
            Case "="   'Nuevo Registro
                SQL = "exec sp_VenGrabar_Detalle_N "
            Case "+"
                SQL = "exec sp_VenGrabar_Detalle_A "
            Case Else
                SQL = "exec sp_VenGrabar_Detalle_R "
        End Select
        SQL = SQL & ValorNumerico(_Grudoc)
        SQL = SQL & " ," & ValorNumerico(codigodoc)
        SQL = SQL & " ," & ValorNumerico(_numinv)
        ' login_id and today's date are each sent twice. The date is the current culture's short
        ' date text, so its format depends on the machine.
        SQL = SQL & " ,'" & ValorTexto(login_id) & "'"
        SQL = SQL & " ,'" & ValorTexto(Date.Today.ToShortDateString.Trim) & "'"
        SQL = SQL & " ,'" & ValorTexto(login_id) & "'"
        SQL = SQL & " ,'" & ValorTexto(Date.Today.ToShortDateString.Trim) & "'"
        ' CInt throws on an empty or non-integer codbod. codbod and boddes are sent again further
        ' down through ValorNumericoCero.
        SQL = SQL & " ," & CInt(_codbod).ToString
        ' ValorNumericoCero turns an empty value into 0 and leaves a number unchanged. For example,
        ' "" gives 0 and "-12.5" gives -12.5.
        SQL = SQL & " ," & ValorNumericoCero(_boddes.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_numlin.Trim)
        SQL = SQL & " ,'" & Replace(_codfam, "'", "''") & "'"
        SQL = SQL & " ,'" & Replace(_codsub, "'", "''") & "'"
        SQL = SQL & " ,'" & Replace(_codart, "'", "''") & "'"
        ' The name is not passed through ValorTexto: each apostrophe becomes a double-quote
        ' character, so 5' is stored as 5". Calling .Replace directly also means nomart must not
        ' be Nothing.
        SQL = SQL & " ,'" & _nomart.Replace("'", Chr(34)) & "'"
        SQL = SQL & " ,'" & Replace(_codbus, "'", "''") & "'"
        SQL = SQL & " ," & ValorNumericoCero(_coduni.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_cantidad.Trim)

        SQL = SQL & " ," & ValorNumericoCero(_salcan.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_unialt.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_canalt.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_preuni.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_pretot.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_codbod.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_boddes.Trim)
        SQL = SQL & " ,'" & Replace(_glolin, "'", "''") & "'"
        ' These arguments go through ValorNumerico alone, so costo must hold a number.
        SQL = SQL & " ," & ValorNumerico(_costo)
        SQL = SQL & " ,'" & ValorTexto(_fecent) & "'"
        SQL = SQL & " ,'" & ValorTexto(_fecdoc) & "'"
        ' numlinorden must be an integer string here; an empty value makes CInt throw instead of
        ' becoming 0.
        SQL = SQL & " ," & CInt(_numlinorden).ToString
        SQL = SQL & " ," & ValorNumericoCero(_porcdescuento.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_descuento.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_porcadicional.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_adicional.Trim)

        SQL = SQL & " ," & ValorNumericoCero(_codcen.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_codana.Trim)
        SQL = SQL & " ," & ValorNumericoCero(_tip_adicional.Trim)
        SQL = SQL & " ," & CStr(saltarstock)
        ' codloc likewise goes through CInt, so it needs an integer string.
        SQL = SQL & " ," & CInt(_codloc).ToString
        ' IIf evaluates both branches and yields 0 for a value IsNumeric rejects, so an empty
        ' preunibruto is sent as 0.
        SQL += " ," & ValorNumerico(CStr(IIf(IsNumeric(_preunibruto), _preunibruto, 0)))
        SQL = SQL & " ," & CLng(np)
        ' saldoGral, stockGral, costoBodega, stockBodega, imp_base and imp_variable also go
        ' through ValorNumerico alone.
        SQL = SQL & " ," & ValorNumerico(_saldoGral)
        SQL = SQL & " ," & ValorNumerico(_stockGral)
        ' Fixed day-first format with milliseconds; for example 5 March at 14:07:09.25 gives
        ' '05/03/… 14:07:09.250' after the year. An unset value gives 01/01/0001 00:00:00.000.
        SQL = SQL & " ,'" & _fechacosto.ToString("dd/MM/yyyy HH:mm:ss.fff") & "'"
        SQL = SQL & " ," & ValorNumerico(_costoBodega)
        SQL = SQL & " ," & ValorNumerico(_stockBodega)
        ' idlinea is "" after the constructor, so it is sent as '' unless assigned.
        SQL = SQL & " ,'" & Replace(_idlinea, "'", "''") & "'"
        SQL = SQL & " ," & ValorNumerico(_imp_base)
        SQL = SQL & " ," & ValorNumerico(_imp_variable)
        ' The meaning of the two Boolean arguments belongs to BD.EjecutarSQL.
        Grabar_Detalle = _bd.EjecutarSQL(SQL, False, True)
        _isondatabase = Grabar_Detalle
    End Function
    ''' <summary>
    ''' Deletes the document through one of three sp_VenBorrar_Documento procedures. It returns
    ''' False and leaves _isondatabase as it was when execution fails, and on success marks the line
    ''' as no longer in the database.
    ''' </summary>
    Public Function Borrar_Detalle() As Boolean
        Dim SQL As String
        Borrar_Detalle = False
        ' The mapping differs from Grabar_Detalle: "+" selects _R, and any other value selects _A.
        Select Case _Operatoria
            Case "="   'Nuevo Registro
                SQL = "exec sp_VenBorrar_Documento_N "
            Case "+"
                SQL = "exec sp_VenBorrar_Documento_R "
            Case Else
                SQL = "exec sp_VenBorrar_Documento_A "
        End Select
        SQL = SQL & ValorNumerico(_Grudoc)
        SQL = SQL & "," & ValorNumerico(codigodoc)
        SQL = SQL & "," & ValorNumerico(_numinv)
        ' The literal "0" is placed before the value, so an empty codbod is sent as 0 and "3" as
        ' 03, which SQL reads as 3.
        SQL = SQL & ",0" & ValorNumerico(_codbod)
        SQL = SQL & ",0" & ValorNumerico(_boddes)
        ' tipo_anu goes through ValorNumerico alone, so it must hold a number.
        SQL = SQL & "," & ValorNumerico(_tipo_anu)
        SQL = SQL & "," & CStr(saltarstock)
        If Not _bd.EjecutarSQL(SQL, False, True) Then Return False
        Borrar_Detalle = True
        _isondatabase = False
    End Function
    ''' <summary>
    ''' Annuls the document through sp_VenAnular_Documento with the same key and store arguments as
    ''' Borrar_Detalle, and sets _isondatabase to False on success.
    ''' </summary>
    Public Function Anular_Detalle() As Boolean
        Dim SQL As String
        Anular_Detalle = False

        SQL = "exec sp_VenAnular_Documento "

        SQL = SQL & ValorNumerico(_Grudoc)
        SQL = SQL & "," & ValorNumerico(codigodoc)
        SQL = SQL & "," & ValorNumerico(_numinv)
        SQL = SQL & ",0" & ValorNumerico(_codbod)
        SQL = SQL & ",0" & ValorNumerico(_boddes)
        ' Fixed values 1 and 0 take the positions where Borrar_Detalle sends tipo_anu and
        ' saltarstock.
        SQL = SQL & ", 1"
        SQL = SQL & ", 0"
        If Not _bd.EjecutarSQL(SQL, False, True) Then Return False
        Anular_Detalle = True
        _isondatabase = False
    End Function

    ''' <summary>
    ''' Returns the total cantidad of the article codarti on one document, or 0 when nothing
    ''' matches. It works from its arguments and does not read or change the object's fields.
    ''' </summary>
    Public Function Stock_articulo(codigod As Integer, numdoc As Integer, codarti As String) As Double
        Dim SQL As String, _drDatos As SqlClient.SqlDataReader
        Stock_articulo = 0.0
        SQL = " SELECT sum(cantidad) as cantidad  FROM VenDetalle "
        ' codigod and numdoc are Integers, so they are concatenated without validation. Only
        ' codarti needs its quotes doubled.
        SQL = SQL & " WHERE coddoc = " & codigod
        SQL = SQL & " AND   numinv = " & numdoc
        SQL = SQL & " AND   codbus = '" & Replace(codarti, "'", "''") & "'"
        _drDatos = _bd.obtenerDatos(SQL)
        ' An aggregate without GROUP BY always returns one row, but SUM over no rows is NULL, and
        ' that case leaves the result at 0.
        If _drDatos.Read = True Then
            ' The SQL numeric value is converted implicitly to Double when assigned to the
            ' function result.
            If Not IsDBNull(_drDatos.Item("cantidad")) Then Stock_articulo = _drDatos.Item("cantidad")
        End If
        _drDatos.Close()
    End Function
End Class
