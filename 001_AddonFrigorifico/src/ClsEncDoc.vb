Imports System.Data.SqlClient
''' <summary>
''' Holds one document header as strings and moves it to and from the database through stored
''' procedures. Each database method builds a complete EXEC statement as text from the fields and
''' passes it to the BD wrapper. Leer fills fields from one row, Grabar writes them back,
''' UltimoDocto fetches only a number, and the two marking methods change one flag. Callers set
''' fields through the properties between calls, so the keys (grudoc, numinv and codigodoc) must be
''' filled before reading, and every field Grabar sends must be filled before saving.
''' </summary>
Public Class ClsEncDoc

    ''' <summary>
    ''' Every header value is kept as a String, amounts and dates included. The text goes into SQL
    ''' as it is, so numeric fields must hold digits SQL Server can parse, and dates must already be
    ''' in a format the server accepts.
    ''' </summary>
    Private _grudoc As String
    Private _coddoc As String
    Private _codsii As String
    Private _numinv As String
    Private _numleg As String
    Private _fecdoc As String
    Private _rutcte As String
    Private _tipref1 As String
    Private _docref1 As String
    Private _tipref2 As String
    Private _docref2 As String
    Private _tipref3 As String
    Private _docref3 As String
    Private _codmon As String
    Private _monpar As String
    Private _codbod As String
    Private _boddes As String
    Private _glosa As String
    Private _fecven As String
    Private _codcen As String
    Private _flgimp As String
    ''' <summary>
    ''' In Grabar these amounts are sent behind a leading "0": "1500" goes as 01500, which the
    ''' server reads as 1500, and an unset amount becomes plain 0. Leer fills the "adi" set below,
    ''' but Grabar does not send it.
    ''' </summary>
    Private _subtotal As String
    Private _descuentos As String
    Private _recargos As String
    Private _neto As String
    Private _iva As String
    Private _total As String
    Private _subtotaladi As String
    Private _descuentosadi As String
    Private _recargosadi As String
    Private _netoadi As String
    Private _ivaadi As String
    Private _totaladi As String
    Private _codpag As String
    Private _plapag As String
    Private _codlis As String
    Private _codloc As String
    Private _tc As String
    Private _tipcom As String
    Private _numcom As String
    Private _feccom As String
    Private _gloser As String
    Private _coment As String
    Private _codsuc As String
    Private _codcon As String
    Private _conpro As String
    Private _exento As String
    Private _codven As String
    Private _loging As String
    Private _fecing As String
    Private _logmod As String
    Private _fecmod As String
    ''' <summary>
    ''' Selects the stored procedure Grabar runs: "=" picks the _N procedure, "+" the _A procedure,
    ''' and any other value, Nothing included, the _R procedure.
    ''' </summary>
    Private _Operatoria As String
    Private _estado As String
    Private _pattra As String
    Private _ruttra As String
    Private _digtra As String
    Private _dirdes As String
    Private _regdes As String
    Private _ciudes As String
    Private _comdes As String
    Private _motivo As String
    Private _codana As String
    Private _fecref1 As String
    Private _fecref2 As String
    Private _fecref3 As String
    ''' <summary>
    ''' Database wrapper created once in the constructor and shared by every method. obtenerDatos
    ''' hands back a SqlDataReader, which each reading method closes itself. EjecutarSQL reports
    ''' success as a Boolean.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Records whether the header is known to exist in the database. It is cleared at the start of
    ''' each Leer and set when Leer finds a row or Grabar succeeds. Nothing in this class reads it
    ''' back.
    ''' </summary>
    Private _isondatabase As Boolean
    ''' <summary>
    ''' Passes the connection string straight to a new BD; no query runs until one of the methods is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub
    ''' <summary>
    ''' The three tipref/docref pairs are sent by Grabar with a "0" prefix, while their matching
    ''' fecref dates are sent quoted. Leer reloads the pairs but not the dates.
    ''' </summary>
    Public Property tipref1() As String
        Get
            Return _tipref1
        End Get
        Set(ByVal value As String)
            _tipref1 = value
        End Set
    End Property
    ''' <summary>
    ''' Grabar matches only "=" and "+" literally, so set this before saving or the _R procedure is
    ''' used.
    ''' </summary>
    Public Property Operatoria() As String
        Get
            Return _Operatoria
        End Get
        Set(ByVal value As String)
            _Operatoria = value
        End Set
    End Property
    Public Property docref1() As String
        Get
            Return _docref1
        End Get
        Set(ByVal value As String)
            _docref1 = value
        End Set
    End Property
    Public Property tipref2() As String
        Get
            Return _tipref2
        End Get
        Set(ByVal value As String)
            _tipref2 = value
        End Set
    End Property
    Public Property docref2() As String
        Get
            Return _docref2
        End Get
        Set(ByVal value As String)
            _docref2 = value
        End Set
    End Property
    Public Property tipref3() As String
        Get
            Return _tipref3
        End Get
        Set(ByVal value As String)
            _tipref3 = value
        End Set
    End Property
    Public Property docref3() As String
        Get
            Return _docref3
        End Get
        Set(ByVal value As String)
            _docref3 = value
        End Set
    End Property
    Public Property codcen() As String
        Get
            Return _codcen
        End Get
        Set(ByVal value As String)
            _codcen = value
        End Set
    End Property
    Public Property flgimp() As String
        Get
            Return _flgimp
        End Get
        Set(ByVal value As String)
            _flgimp = value
        End Set
    End Property
    Public Property tc() As String
        Get
            Return _tc
        End Get
        Set(ByVal value As String)
            _tc = value
        End Set
    End Property
    Public Property tipcom() As String
        Get
            Return _tipcom
        End Get
        Set(ByVal value As String)
            _tipcom = value
        End Set
    End Property
    Public Property numcom() As String
        Get
            Return _numcom
        End Get
        Set(ByVal value As String)
            _numcom = value
        End Set
    End Property
    Public Property feccom() As String
        Get
            Return _feccom
        End Get
        Set(ByVal value As String)
            _feccom = value
        End Set
    End Property
    ''' <summary>
    ''' Grabar sends this but Leer never loads it, so after a read it keeps whatever value it held
    ''' before.
    ''' </summary>
    Public Property gloser() As String
        Get
            Return _gloser
        End Get
        Set(ByVal value As String)
            _gloser = value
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
    Public Property fecven() As String
        Get
            Return _fecven
        End Get
        Set(ByVal value As String)
            _fecven = value
        End Set
    End Property
    Public Property numleg() As String
        Get
            Return _numleg
        End Get
        Set(ByVal value As String)
            _numleg = value
        End Set
    End Property
    Public Property grudoc() As String
        Get
            Return _grudoc
        End Get
        Set(ByVal value As String)
            _grudoc = value
        End Set
    End Property
    Public Property coddoc() As String
        Get
            Return _coddoc
        End Get
        Set(ByVal value As String)
            _coddoc = value
        End Set
    End Property
    Public Property codsii() As String
        Get
            Return _codsii
        End Get
        Set(ByVal value As String)
            _codsii = value
        End Set
    End Property
    Public Property codloc() As String
        Get
            Return _codloc
        End Get
        Set(ByVal value As String)
            _codloc = value
        End Set
    End Property
    Public Property numinv() As String
        Get
            Return _numinv
        End Get
        Set(ByVal value As String)
            _numinv = value
        End Set
    End Property
    Public Property fecdoc() As String
        Get
            Return _fecdoc
        End Get
        Set(ByVal value As String)
            _fecdoc = value
        End Set
    End Property
    Public Property rutcte() As String
        Get
            Return _rutcte
        End Get
        Set(ByVal value As String)
            _rutcte = value
        End Set
    End Property
    Public Property codmon() As String
        Get
            Return _codmon
        End Get
        Set(ByVal value As String)
            _codmon = value
        End Set
    End Property
    ''' <summary>
    ''' May hold a decimal written with a comma, such as "1,5". Grabar swaps the comma for a point,
    ''' so the server receives 01.5, which is 1.5.
    ''' </summary>
    Public Property monpar() As String
        Get
            Return _monpar
        End Get
        Set(ByVal value As String)
            _monpar = value
        End Set
    End Property
    Public Property subtotal() As String
        Get
            Return _subtotal
        End Get
        Set(ByVal value As String)
            _subtotal = value
        End Set
    End Property
    Public Property descuentos() As String
        Get
            Return _descuentos
        End Get
        Set(ByVal value As String)
            _descuentos = value
        End Set
    End Property
    Public Property recargos() As String
        Get
            Return _recargos
        End Get
        Set(ByVal value As String)
            _recargos = value
        End Set
    End Property
    Public Property neto() As String
        Get
            Return _neto
        End Get
        Set(ByVal value As String)
            _neto = value
        End Set
    End Property
    Public Property iva() As String
        Get
            Return _iva
        End Get
        Set(ByVal value As String)
            _iva = value
        End Set
    End Property
    Public Property total() As String
        Get
            Return _total
        End Get
        Set(ByVal value As String)
            _total = value
        End Set
    End Property
    Public Property subtotaladi() As String
        Get
            Return _subtotaladi
        End Get
        Set(ByVal value As String)
            _subtotaladi = value
        End Set
    End Property
    Public Property descuentosadi() As String
        Get
            Return _descuentosadi
        End Get
        Set(ByVal value As String)
            _descuentosadi = value
        End Set
    End Property
    Public Property recargosadi() As String
        Get
            Return _recargosadi
        End Get
        Set(ByVal value As String)
            _recargosadi = value
        End Set
    End Property
    Public Property netoadi() As String
        Get
            Return _netoadi
        End Get
        Set(ByVal value As String)
            _netoadi = value
        End Set
    End Property
    Public Property ivaadi() As String
        Get
            Return _ivaadi
        End Get
        Set(ByVal value As String)
            _ivaadi = value
        End Set
    End Property
    Public Property totaladi() As String
        Get
            Return _totaladi
        End Get
        Set(ByVal value As String)
            _totaladi = value
        End Set
    End Property
    Public Property codpag() As String
        Get
            Return _codpag
        End Get
        Set(ByVal value As String)
            _codpag = value
        End Set
    End Property
    Public Property plapag() As String
        Get
            Return _plapag
        End Get
        Set(ByVal value As String)
            _plapag = value
        End Set
    End Property
    Public Property codlis() As String
        Get
            Return _codlis
        End Get
        Set(ByVal value As String)
            _codlis = value
        End Set
    End Property
    Public Property codbod() As String
        Get
            Return _codbod
        End Get
        Set(ByVal value As String)
            _codbod = value
        End Set
    End Property
    Public Property boddes() As String
        Get
            Return _boddes
        End Get
        Set(ByVal value As String)
            _boddes = value
        End Set
    End Property
    ''' <summary>
    ''' Free text. Grabar doubles every single quote before quoting it, so "it's" is sent as 'it''s'
    ''' and does not end the literal early.
    ''' </summary>
    Public Property glosa() As String
        Get
            Return _glosa
        End Get
        Set(ByVal value As String)
            _glosa = value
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
    Public Property codsuc() As String
        Get
            Return _codsuc
        End Get
        Set(ByVal value As String)
            _codsuc = value
        End Set
    End Property
    Public Property codcon() As String
        Get
            Return _codcon
        End Get
        Set(ByVal value As String)
            _codcon = value
        End Set
    End Property
    Public Property conpro() As String
        Get
            Return _conpro
        End Get
        Set(ByVal value As String)
            _conpro = value
        End Set
    End Property
    Public Property exento() As String
        Get
            Return _exento
        End Get
        Set(ByVal value As String)
            _exento = value
        End Set
    End Property
    Public Property codven() As String
        Get
            Return _codven
        End Get
        Set(ByVal value As String)
            _codven = value
        End Set
    End Property
    Public Property pattra() As String
        Get
            Return _pattra
        End Get
        Set(ByVal value As String)
            _pattra = value
        End Set
    End Property
    Public Property ruttra() As String
        Get
            Return _ruttra
        End Get
        Set(ByVal value As String)
            _ruttra = value
        End Set
    End Property
    Public Property digtra() As String
        Get
            Return _digtra
        End Get
        Set(ByVal value As String)
            _digtra = value
        End Set
    End Property
    Public Property dirdes() As String
        Get
            Return _dirdes
        End Get
        Set(ByVal value As String)
            _dirdes = value
        End Set
    End Property
    Public Property regdes() As String
        Get
            Return _regdes
        End Get
        Set(ByVal value As String)
            _regdes = value
        End Set
    End Property
    Public Property ciudes() As String
        Get
            Return _ciudes
        End Get
        Set(ByVal value As String)
            _ciudes = value
        End Set
    End Property
    Public Property comdes() As String
        Get
            Return _comdes
        End Get
        Set(ByVal value As String)
            _comdes = value
        End Set
    End Property
    Public Property estado() As String
        Get
            Return _estado
        End Get
        Set(ByVal value As String)
            _estado = value
        End Set
    End Property
    Public Property motivo() As String
        Get
            Return _motivo
        End Get
        Set(ByVal value As String)
            _motivo = value
        End Set
    End Property
    Public Property codana() As String
        Get
            Return _codana
        End Get
        Set(ByVal value As String)
            _codana = value
        End Set
    End Property
    ''' <summary>
    ''' Leer does not load the three reference dates. Grabar sends them quoted but without doubling
    ''' quotes, so they must contain no single quote.
    ''' </summary>
    Public Property fecref1() As String
        Get
            Return _fecref1
        End Get
        Set(ByVal value As String)
            _fecref1 = value
        End Set
    End Property
    Public Property fecref2() As String
        Get
            Return _fecref2
        End Get
        Set(ByVal value As String)
            _fecref2 = value
        End Set
    End Property
    Public Property fecref3() As String
        Get
            Return _fecref3
        End Get
        Set(ByVal value As String)
            _fecref3 = value
        End Set
    End Property
    ''' <summary>
    ''' Asks sp_venUltimo_Docto for a row keyed by codigodoc and grudoc and copies only its numinv
    ''' column into _numinv. Returns True whenever a row comes back, even when numinv is null; in
    ''' that case _numinv keeps its previous value. If either key is empty, nothing is queried and
    ''' the result is False.
    ''' </summary>
    Public Function UltimoDocto() As Boolean
        UltimoDocto = False
        ' The text has no EXEC. SQL Server accepts a bare procedure name only as the first
        ' statement of a batch, so nothing may be put in front of it.
        Dim comando As String = "sp_venUltimo_Docto "
        comando += codigodoc
        comando += ", " + _grudoc
        ' The command is built first and runs only when both keys are non-empty. VB's And
        ' evaluates both comparisons, and a Nothing string compares equal to "" here, so an unset
        ' key also blocks the query.
        If codigodoc <> "" And _grudoc <> "" Then
            Dim registerreader As SqlDataReader
            ' Whether or not a row is found, the reader is closed below before the method returns.
            registerreader = _bd.obtenerDatos(comando)
            If registerreader.Read Then
                ' Every other column the procedure returns is ignored.
                If Not IsDBNull(registerreader("numinv")) Then _numinv = registerreader("numinv")
                UltimoDocto = True
            End If
            registerreader.Close()
        End If
    End Function
    ''' <summary>
    ''' Sets the printed mark on the document identified by codigodoc, grudoc and numinv by passing
    ''' 'S' to sp_Marca_Impreso. If any of the three keys is empty it returns False without touching
    ''' the database; otherwise it returns whatever EjecutarSQL reports.
    ''' </summary>
    Public Function MarcaImpreso() As Boolean
        Dim comando As String
        ' Unlike the other calls, this procedure name has no ventas.. prefix, so it resolves in
        ' the connection's current database.
        comando = "exec sp_Marca_Impreso "
        comando = comando + codigodoc
        comando = comando + ", " + _grudoc
        comando = comando + ", " + _numinv
        comando = comando + ", 'S'"
        ' The keys are sent bare, with no quotes or "0" prefix, which is why all three must be
        ' non-empty before the statement is run.
        If codigodoc <> "" And _grudoc <> "" And _numinv <> "" Then
            MarcaImpreso = _bd.EjecutarSQL(comando, False, True)
        Else
            MarcaImpreso = False
        End If
    End Function
    ''' <summary>
    ''' Makes the same call as MarcaImpreso but passes an empty string as the last argument, so the
    ''' mark is cleared. The key checks and return rules are the same.
    ''' </summary>
    Public Function DesMarcaImpreso() As Boolean
        Dim comando As String
        ' This name is qualified with ventas.., so it runs in that database whatever the
        ' connection's default is.
        comando = "exec ventas..sp_Marca_Impreso "
        comando = comando + codigodoc
        comando = comando + ", " + _grudoc
        comando = comando + ", " + _numinv
        comando = comando + ", ''"
        If codigodoc <> "" And _grudoc <> "" And _numinv <> "" Then
            DesMarcaImpreso = _bd.EjecutarSQL(comando, False, True)
        Else
            DesMarcaImpreso = False
        End If

    End Function
    ''' <summary>
    ''' Loads the header for codigodoc, grudoc and numinv through sp_Encabezado_Sel and copies each
    ''' non-null column of the first row into its field. Returns True, and marks the header as
    ''' stored, only when a row exists. Only _numinv is checked before querying, so the other two
    ''' keys must already hold values the server can parse.
    ''' </summary>
    Public Function Leer() As Boolean
        _isondatabase = False
        Leer = False
        Dim comando As String = "exec ventas..sp_Encabezado_Sel "
        comando += codigodoc
        comando += ", " + _grudoc
        comando += ", " + _numinv
        ' With _numinv empty the method returns False without a query; _isondatabase has already
        ' been reset by then.
        If _numinv <> "" Then
            Dim registerreader As SqlDataReader
            registerreader = _bd.obtenerDatos(comando)
            ' Only the first row is used. A null column leaves its field untouched, so values from
            ' an earlier read or from the caller survive; clear the fields first when reusing an
            ' instance. Columns become Strings by implicit conversion, so numbers and dates come
            ' back formatted by the current culture.
            If registerreader.Read Then
                If Not IsDBNull(registerreader("fecdoc")) Then _fecdoc = registerreader("fecdoc")
                If Not IsDBNull(registerreader("rutcte")) Then _rutcte = registerreader("rutcte")
                If Not IsDBNull(registerreader("tipref1")) Then _tipref1 = registerreader("tipref1")
                If Not IsDBNull(registerreader("docref1")) Then _docref1 = registerreader("docref1")
                If Not IsDBNull(registerreader("tipref2")) Then _tipref2 = registerreader("tipref2")
                If Not IsDBNull(registerreader("docref2")) Then _docref2 = registerreader("docref2")
                If Not IsDBNull(registerreader("tipref3")) Then _tipref3 = registerreader("tipref3")
                If Not IsDBNull(registerreader("docref3")) Then _docref3 = registerreader("docref3")
                If Not IsDBNull(registerreader("fecven")) Then _fecven = registerreader("fecven")
                If Not IsDBNull(registerreader("codmon")) Then _codmon = registerreader("codmon")
                If Not IsDBNull(registerreader("codcen")) Then _codcen = registerreader("codcen")
                If Not IsDBNull(registerreader("boddes")) Then _boddes = registerreader("boddes")
                If Not IsDBNull(registerreader("monpar")) Then _monpar = registerreader("monpar")
                If Not IsDBNull(registerreader("codbod")) Then _codbod = registerreader("codbod")
                If Not IsDBNull(registerreader("glosa")) Then _glosa = registerreader("glosa")
                If Not IsDBNull(registerreader("subtotal")) Then _subtotal = registerreader("subtotal")
                If Not IsDBNull(registerreader("descuentos")) Then _descuentos = registerreader("descuentos")
                If Not IsDBNull(registerreader("recargos")) Then _recargos = registerreader("recargos")
                If Not IsDBNull(registerreader("neto")) Then _neto = registerreader("neto")
                If Not IsDBNull(registerreader("iva")) Then _iva = registerreader("iva")
                If Not IsDBNull(registerreader("total")) Then _total = registerreader("total")
                If Not IsDBNull(registerreader("subtotaladi")) Then _subtotaladi = registerreader("subtotaladi")
                If Not IsDBNull(registerreader("descuentosadi")) Then _descuentosadi = registerreader("descuentosadi")
                If Not IsDBNull(registerreader("recargosadi")) Then _recargosadi = registerreader("recargosadi")
                If Not IsDBNull(registerreader("netoadi")) Then _netoadi = registerreader("netoadi")
                If Not IsDBNull(registerreader("ivaadi")) Then _ivaadi = registerreader("ivaadi")
                If Not IsDBNull(registerreader("totaladi")) Then _totaladi = registerreader("totaladi")
                If Not IsDBNull(registerreader("codpag")) Then _codpag = registerreader("codpag")
                If Not IsDBNull(registerreader("plapag")) Then _plapag = registerreader("plapag")
                If Not IsDBNull(registerreader("coment")) Then _coment = registerreader("coment")
                If Not IsDBNull(registerreader("codpag")) Then _codpag = registerreader("codpag")
                If Not IsDBNull(registerreader("codlis")) Then _codlis = registerreader("codlis")
                If Not IsDBNull(registerreader("codloc")) Then _codloc = registerreader("codloc")
                If Not IsDBNull(registerreader("estado")) Then _estado = registerreader("estado")
                If Not IsDBNull(registerreader("codcon")) Then _codcon = registerreader("codcon")
                If Not IsDBNull(registerreader("codsuc")) Then _codsuc = registerreader("codsuc")
                If Not IsDBNull(registerreader("exento")) Then _exento = registerreader("exento")
                If Not IsDBNull(registerreader("codven")) Then _codven = registerreader("codven")
                If Not IsDBNull(registerreader("monpar")) Then _monpar = registerreader("monpar")
                If Not IsDBNull(registerreader("pattra")) Then _pattra = registerreader("pattra")
                If Not IsDBNull(registerreader("ruttra")) Then _ruttra = registerreader("ruttra")
                If Not IsDBNull(registerreader("digtra")) Then _digtra = registerreader("digtra")
                If Not IsDBNull(registerreader("dirdes")) Then _dirdes = registerreader("dirdes")
                If Not IsDBNull(registerreader("regdes")) Then _regdes = registerreader("regdes")
                If Not IsDBNull(registerreader("ciudes")) Then _ciudes = registerreader("ciudes")
                If Not IsDBNull(registerreader("comdes")) Then _comdes = registerreader("comdes")
                If Not IsDBNull(registerreader("motivo")) Then _motivo = registerreader("motivo")
                If Not IsDBNull(registerreader("codana")) Then _codana = registerreader("codana")
                If Not IsDBNull(registerreader("flgimp")) Then _flgimp = registerreader("flgimp")
                ' Set only after every column above has been copied without error.
                _isondatabase = True
                Leer = True
            End If
            registerreader.Close()
        End If
    End Function
    ''' <summary>
    ''' Writes every header field in one stored procedure call and appends bodori as the last
    ''' argument (0 when omitted). Operatoria picks the procedure. Arguments are matched by
    ''' position, so any field added or moved here must match the procedure's parameter order. On
    ''' failure it returns False and leaves _isondatabase unchanged; on success it sets it True.
    ''' </summary>
    Public Function Grabar(Optional ByVal bodori As Integer = 0) As Boolean
        Dim comando As String
        Select Case _Operatoria
            Case "="
                comando = "exec ventas..sp_Grabar_Encabezado_N "
            Case "+"
                comando = "exec ventas..sp_Grabar_Encabezado_A "
            Case Else
                comando = "exec ventas..sp_Grabar_Encabezado_R "
        End Select
        ' These keys go in bare, without quotes or a "0" prefix. grudoc, codigodoc, codsii, numinv
        ' and rutcte must each hold a value; an empty one leaves a gap such as ", ," that the
        ' server rejects.
        comando += _grudoc
        comando += ", " + codigodoc
        comando += ", " + _codsii
        comando += ", " + _numinv
        ' The "0" prefix turns an empty field into 0 and leaves the value of digits unchanged:
        ' numleg "45" becomes 045, which is read as 45.
        comando += ", 0" + _numleg
        ' Dates are quoted but their quotes are not doubled. They must contain no single quote and
        ' be in a form the server can convert to a date.
        comando += ", '" + _fecdoc + "'"
        comando += ", '" + _fecven + "'"
        comando += ", " + _rutcte
        comando += ", 0" + _tipref1
        comando += ", 0" + _docref1
        comando += ", 0" + _tipref2
        comando += ", 0" + _docref2
        comando += ", 0" + _tipref3
        comando += ", 0" + _docref3
        comando += ", 0" + _codmon
        ' The comma-to-point swap lets a culture-formatted decimal reach SQL as a valid number,
        ' for example "12,75" becomes 012.75.
        comando += ", 0" + Replace(_monpar, ",", ".")
        comando += ", 0" + _codbod
        comando += ", 0" + _boddes
        comando += ", 0" + _codcen
        comando += ", '" + _flgimp + "'"
        ' Text fields have their single quotes doubled before being wrapped in quotes, so a gloss
        ' "it's" is sent as 'it''s'.
        comando += ", '" + Replace(_glosa, "'", "''") + "'"
        comando += ", '" + Replace(_gloser, "'", "''") + "'"
        comando += ", 0" + _subtotal
        comando += ", 0" + _descuentos
        comando += ", 0" + _recargos
        comando += ", 0" + _neto
        comando += ", 0" + _iva
        comando += ", 0" + _total
        comando += ", 0" + _codpag
        comando += ", 0" + _plapag
        comando += ", 0" + _codlis
        comando += ", 0" + _codloc
        comando += ", 0" + _codcon
        comando += ", 0" + _codsuc
        comando += ", 0" + _exento
        comando += ", 0" + _codven
        comando += ", '" + Replace(_pattra, "'", "''") + "'"
        comando += ", 0" + _ruttra
        comando += ", '" + _digtra + "'"
        comando += ", '" + Replace(_dirdes, "'", "''") + "'"
        comando += ", '" + Replace(_regdes, "'", "''") + "'"
        comando += ", '" + Replace(_ciudes, "'", "''") + "'"
        comando += ", '" + Replace(_comdes, "'", "''") + "'"
        comando += ", '" + Replace(_coment, "'", "''") + "'"
        comando += ", 0" + _motivo
        comando += ", 0" + _codana
        ' The creating and modifying user are both fixed to ADMIN, and both dates to today as
        ' formatted by ToShortDateString in the machine's current culture, so the server must
        ' accept that format. The loging, fecing, logmod and fecmod fields are not used here.
        comando += ", 'ADMIN'"
        comando += ", '" + Date.Today.ToShortDateString.Trim + "'"
        comando += ", 'ADMIN'"
        comando += ", '" + Date.Today.ToShortDateString.Trim + "'"
        comando += ", '" + _fecref1 + "'"
        comando += ", '" + _fecref2 + "'"
        comando += ", '" + _fecref3 + "'"
        ' CStr gives plain digits, so an origin of 12 is sent as ",12". SQL accepts the missing
        ' space after the comma.
        comando += "," + CStr(bodori)
        ' On failure the method returns at once, so _isondatabase keeps its previous value.
        If Not _bd.EjecutarSQL(comando, False, True) Then Return False
        _isondatabase = True
        Grabar = True
    End Function
End Class
