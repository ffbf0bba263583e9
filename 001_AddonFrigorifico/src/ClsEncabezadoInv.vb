''' <summary>
''' Holds one inventory document header as a set of text fields and moves it to and from SQL Server
''' through the BD helper built in the constructor. Read methods run stored procedures or SELECTs
''' keyed mainly by the module-level codigodoc and _numinv, and copy any non-null columns into the
''' fields. Write methods join the fields into one SQL text, in a fixed argument order, and pass it
''' to EjecutarSQL. Before calling most methods, callers must set numinv and the module's codigodoc.
''' An instance keeps its values between calls, so each read overwrites only the columns it returns.
''' </summary>
Public Class ClsEncabezadoInv
    Private _grudoc As String
    Private _coddoc As String
    Private _codsii As String
    ''' <summary>
    ''' Document number and the main key for nearly every call; Leer, LeerOrden and LeerSignature
    ''' skip the database entirely when it is empty, while UltimoDocto and BuscaSolicitud overwrite
    ''' it with the number they find.
    ''' </summary>
    Private _numinv As String
    Private _numleg As String
    Private _fecdoc As String
    ''' <summary>
    ''' Customer id; Grabar and GrabarOC append it without the "0" prefix used for the other numeric
    ''' fields, so it must hold a number before saving or the argument list is left with an empty
    ''' slot.
    ''' </summary>
    Private _rutcte As String
    Private _tipref1 As String
    Private _docref1 As String
    Private _tipref2 As String
    Private _docref2 As String
    Private _tipref3 As String
    Private _docref3 As String
    Private _tipref4 As String
    Private _docref4 As String
    Private _tipref5 As String
    Private _docref5 As String
    Private _codmon As String
    Private _monpar As String
    Private _codbod As String
    Private _boddes As String
    Private _glosa As String
    Private _fecven As String
    Private _codcen As String
    Private _flgimp As String
    ''' <summary>
    ''' Amounts stay as text in whatever form the reader produced; on save only total,
    ''' cantidad_total and the six "adi" amounts get a comma-to-dot swap, and only inside Grabar.
    ''' </summary>
    Private _subtotal As String
    Private _descuentos As String
    Private _recargos As String
    Private _neto As String
    Private _iva As String
    Private _total As String
    ''' <summary>
    ''' The six "adi" amounts are sent by Grabar only for document codes 6 to 8, and are always sent
    ''' by GrabarOC.
    ''' </summary>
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
    ''' <summary>
    ''' Starts as an empty string so the Replace call in Grabar and GrabarOC always has text, even
    ''' though no read method here fills this field.
    ''' </summary>
    Private _gloser As String = ""
    Private _coment As String
    Private _codsuc As String
    ''' <summary>
    ''' The Integer 0 is turned into the text "0" on assignment, so codcon reads "0" on a new
    ''' instance until it is set or Leer finds a non-null codcon column.
    ''' </summary>
    Private _codcon As String = 0
    Private _conpro As String
    Private _exento As String
    Private _codven As String
    ''' <summary>
    ''' No read method fills the four audit fields; Grabar and GrabarOC send login_id and today's
    ''' date in their place.
    ''' </summary>
    Private _loging As String
    Private _fecing As String
    Private _logmod As String
    Private _fecmod As String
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
    ''' <summary>
    ''' These two start empty; only LeerSignature fills fecref1 to fecref3, and no method in this
    ''' class reads or writes fecref4 or fecref5.
    ''' </summary>
    Private _fecref1 As String = ""
    Private _fecref2 As String = ""
    Private _fecref3 As String
    Private _fecref4 As String
    Private _fecref5 As String
    Private _region As String
    Private _ciudad As String
    Private _comuna As String
    Private _digcte As String
    Private _nomcte As String
    Private _gircte As String
    Private _dirsuc As String
    Private _maniva As String
    Private _numinvfin As String
    Private _timestamp As String
    Private _url As String
    Private _totimpadi As String
    Private _tipret As String
    Private _ivaret As String
    Private _cantidad_total As String
    Private _tipo As String
    Private _numsol As String
    Private _item As String
    ''' <summary>
    ''' CerrarAbrir sets this to the text form of its quehago argument after its UPDATE runs, and
    ''' Leer refreshes it from the cerrado column.
    ''' </summary>
    Private _cerrado As String
    ''' <summary>
    ''' Must be set before CerrarAbrir, which writes it into MotivoCierre after doubling any single
    ''' quotes.
    ''' </summary>
    Private _motivoCierre As String

    'Campos técnicos
    Private _bd As BD
    ''' <summary>
    ''' Set True when a read finds a row or after Grabar or GrabarOC runs, and False when a read
    ''' finds none; it is left unchanged when a read is skipped because _numinv is empty.
    ''' </summary>
    Private _isondatabase As Boolean
    ''' <summary>
    ''' Sent only by Grabar, and only for document codes 6 to 8, as the last argument after tipo.
    ''' </summary>
    Private _marcaexento As String

    ''' <summary>
    ''' Only the BD helper is created here; every header field starts as Nothing except _gloser,
    ''' _fecref1 and _fecref2 (empty text) and _codcon ("0").
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Property tipref1() As String
        Get
            Return _tipref1
        End Get
        Set(ByVal value As String)
            _tipref1 = value
        End Set
    End Property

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

    Public Property tipref4() As String
        Get
            Return _tipref4
        End Get
        Set(ByVal value As String)
            _tipref4 = value
        End Set
    End Property

    Public Property docref4() As String
        Get
            Return _docref4
        End Get
        Set(ByVal value As String)
            _docref4 = value
        End Set
    End Property

    Public Property tipref5() As String
        Get
            Return _tipref5
        End Get
        Set(ByVal value As String)
            _tipref5 = value
        End Set
    End Property

    Public Property docref5() As String
        Get
            Return _docref5
        End Get
        Set(ByVal value As String)
            _docref5 = value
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
    ''' Free text that is quote-escaped on save; since no read fills it, it stays whatever the
    ''' caller last set.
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

    ''' <summary>
    ''' Setting this selects which document Leer, LeerOrden, LeerSignature and the write methods
    ''' work on.
    ''' </summary>
    Public Property numinv() As String
        Get
            Return _numinv
        End Get
        Set(ByVal value As String)
            _numinv = value
        End Set
    End Property

    Public Property numinvfin() As String
        Get
            Return _numinvfin
        End Get
        Set(ByVal value As String)
            _numinvfin = value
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

    ''' <summary>
    ''' Returns "0" on a fresh instance because of the field's initial value.
    ''' </summary>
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

    Public Property fecref4() As String
        Get
            Return _fecref4
        End Get
        Set(ByVal value As String)
            _fecref4 = value
        End Set
    End Property

    Public Property fecref5() As String
        Get
            Return _fecref5
        End Get
        Set(ByVal value As String)
            _fecref5 = value
        End Set
    End Property

    Public Property region() As String
        Get
            Return _region
        End Get
        Set(ByVal value As String)
            _region = value
        End Set
    End Property

    Public Property ciudad() As String
        Get
            Return _ciudad
        End Get
        Set(ByVal value As String)
            _ciudad = value
        End Set
    End Property

    Public Property comuna() As String
        Get
            Return _comuna
        End Get
        Set(ByVal value As String)
            _comuna = value
        End Set
    End Property

    Public Property digcte() As String
        Get
            Return _digcte
        End Get
        Set(ByVal value As String)
            _digcte = value
        End Set
    End Property

    Public Property nomcte() As String
        Get
            Return _nomcte
        End Get
        Set(ByVal value As String)
            _nomcte = value
        End Set
    End Property

    Public Property gircte() As String
        Get
            Return _gircte
        End Get
        Set(ByVal value As String)
            _gircte = value
        End Set
    End Property

    Public Property dirsuc() As String
        Get
            Return _dirsuc
        End Get
        Set(ByVal value As String)
            _dirsuc = value
        End Set
    End Property

    Public Property maniva() As String
        Get
            Return _maniva
        End Get
        Set(ByVal value As String)
            _maniva = value
        End Set
    End Property

    Public Property timestamp() As String
        Get
            Return _timestamp
        End Get
        Set(ByVal value As String)
            _timestamp = value
        End Set
    End Property

    Public Property url() As String
        Get
            Return _url
        End Get
        Set(ByVal value As String)
            _url = value
        End Set
    End Property

    Public Property totimpadi() As String
        Get
            Return _totimpadi
        End Get
        Set(ByVal value As String)
            _totimpadi = value
        End Set
    End Property

    Public Property ivaret() As String
        Get
            Return _ivaret
        End Get
        Set(ByVal value As String)
            _ivaret = value
        End Set
    End Property

    Public Property tipret() As String
        Get
            Return _tipret
        End Get
        Set(ByVal value As String)
            _tipret = value
        End Set
    End Property

    Public Property cantidad_total() As String
        Get
            Return _cantidad_total
        End Get
        Set(ByVal value As String)
            _cantidad_total = value
        End Set
    End Property

    ''' <summary>
    ''' Grabar sends tipo as a trailing argument for codes 6 to 8 and for 1, 4 and 111; Leer fills
    ''' it from the tipo column.
    ''' </summary>
    Public Property tipo() As String
        Get
            Return _tipo
        End Get
        Set(ByVal value As String)
            _tipo = value
        End Set
    End Property

    ''' <summary>
    ''' Appended raw to the BuscaSolicitud call, so it should hold a bare number.
    ''' </summary>
    Public Property numsol() As String
        Get
            Return _numsol
        End Get
        Set(ByVal value As String)
            _numsol = value
        End Set
    End Property

    ''' <summary>
    ''' Grabar sends item as the trailing argument only for codes that fall to its Case Else branch.
    ''' </summary>
    Public Property item() As String
        Get
            Return _item
        End Get
        Set(ByVal value As String)
            _item = value
        End Set
    End Property

    Public Property cerrado() As String
        Get
            Return _cerrado
        End Get
        Set(ByVal value As String)
            _cerrado = value
        End Set
    End Property

    ''' <summary>
    ''' Read by CerrarAbrir when it builds its UPDATE; Leer fills it from the motivoCierre column.
    ''' </summary>
    Public Property motivoCierre() As String
        Get
            Return _motivoCierre
        End Get
        Set(ByVal value As String)
            _motivoCierre = value
        End Set
    End Property

    Public Property marcaexento() As String
        Get
            Return _marcaexento
        End Get
        Set(ByVal value As String)
            _marcaexento = value
        End Set
    End Property

    ''' <summary>
    ''' Checks whether a header exists for codigodoc, _numinv and the customer, without copying any
    ''' column into the fields; it returns True only when the procedure yields a row. When _numinv
    ''' is empty, nothing runs and the function returns the Boolean default False, leaving
    ''' _isondatabase as it was.
    ''' </summary>
    Public Function LeerOrden() As Boolean
        Dim dr As SqlClient.SqlDataReader

        ' Arguments are positional in the order code, number, customer; the values are joined into
        ' the text as they stand, with no quoting.
        Dim myquery As String = "exec sp_InvEncabezado_SelOrden "
        myquery &= codigodoc
        myquery &= ", " & _numinv
        ' The leading "0" keeps the third argument numeric when no customer is set: "" becomes ",
        ' 0" and "123" becomes ", 0123", which SQL reads as 123.
        myquery &= ", 0" & _rutcte

        If _numinv <> "" Then
            dr = _bd.obtenerDatos(myquery)
            If dr.Read Then
                _isondatabase = True
                LeerOrden = True
            Else
                _isondatabase = False
                LeerOrden = False
            End If
            ' The reader is closed before CerrarBD so the helper's connection is released after
            ' the data has been consumed.
            dr.Close()
            _bd.CerrarBD()
        End If
    End Function

    ''' <summary>
    ''' Loads the stored header for codigodoc and _numinv, copying each column only when it is not
    ''' DBNull. A null column therefore leaves the field's earlier value in place, which on a reused
    ''' instance means the previous document's value. References 4 and 5, the reference dates and
    ''' the audit fields are not read here. The return and flag rules match LeerOrden.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim dr As SqlClient.SqlDataReader

        Dim myquery As String = "exec sp_InvEncabezado_Sel "
        myquery &= codigodoc
        myquery &= ", " & _numinv

        If _numinv <> "" Then
            dr = _bd.obtenerDatos(myquery)
            If dr.Read Then
                ' CStr on a date column gives text in the current culture's format, and that text
                ' is later sent back quoted, as it stands, by Grabar.
                If Not IsDBNull(dr("fecdoc")) Then _fecdoc = CStr(dr("fecdoc"))
                If Not IsDBNull(dr("rutcte")) Then _rutcte = CStr(dr("rutcte"))
                If Not IsDBNull(dr("tipref1")) Then _tipref1 = CStr(dr("tipref1"))
                If Not IsDBNull(dr("docref1")) Then _docref1 = CStr(dr("docref1"))
                If Not IsDBNull(dr("tipref2")) Then _tipref2 = CStr(dr("tipref2"))
                If Not IsDBNull(dr("docref2")) Then _docref2 = CStr(dr("docref2"))
                If Not IsDBNull(dr("tipref3")) Then _tipref3 = CStr(dr("tipref3"))
                If Not IsDBNull(dr("docref3")) Then _docref3 = CStr(dr("docref3"))
                If Not IsDBNull(dr("fecven")) Then _fecven = CStr(dr("fecven"))
                If Not IsDBNull(dr("codmon")) Then _codmon = CStr(dr("codmon"))
                If Not IsDBNull(dr("codcen")) Then _codcen = CStr(dr("codcen"))
                If Not IsDBNull(dr("boddes")) Then _boddes = CStr(dr("boddes"))
                If Not IsDBNull(dr("monpar")) Then _monpar = CStr(dr("monpar"))
                If Not IsDBNull(dr("codbod")) Then _codbod = CStr(dr("codbod"))
                If Not IsDBNull(dr("glosa")) Then _glosa = CStr(dr("glosa"))
                If Not IsDBNull(dr("estado")) Then _estado = CStr(dr("estado"))
                If Not IsDBNull(dr("subtotal")) Then _subtotal = CStr(dr("subtotal"))
                If Not IsDBNull(dr("descuentos")) Then _descuentos = CStr(dr("descuentos"))
                If Not IsDBNull(dr("recargos")) Then _recargos = CStr(dr("recargos"))
                If Not IsDBNull(dr("neto")) Then _neto = CStr(dr("neto"))
                If Not IsDBNull(dr("iva")) Then _iva = CStr(dr("iva"))
                If Not IsDBNull(dr("total")) Then _total = CStr(dr("total"))
                If Not IsDBNull(dr("cantidad_total")) Then _cantidad_total = CStr(dr("cantidad_total"))
                If Not IsDBNull(dr("subtotaladi")) Then _subtotaladi = CStr(dr("subtotaladi"))
                If Not IsDBNull(dr("descuentosadi")) Then _descuentosadi = CStr(dr("descuentosadi"))
                If Not IsDBNull(dr("recargosadi")) Then _recargosadi = CStr(dr("recargosadi"))
                If Not IsDBNull(dr("netoadi")) Then _netoadi = CStr(dr("netoadi"))
                If Not IsDBNull(dr("ivaadi")) Then _ivaadi = CStr(dr("ivaadi"))
                If Not IsDBNull(dr("totaladi")) Then _totaladi = CStr(dr("totaladi"))
                If Not IsDBNull(dr("codpag")) Then _codpag = CStr(dr("codpag"))
                If Not IsDBNull(dr("plapag")) Then _plapag = CStr(dr("plapag"))
                If Not IsDBNull(dr("coment")) Then _coment = CStr(dr("coment"))
                If Not IsDBNull(dr("codsuc")) Then _codsuc = CStr(dr("codsuc"))
                If Not IsDBNull(dr("codcon")) Then _codcon = CStr(dr("codcon"))
                If Not IsDBNull(dr("conpro")) Then _conpro = CStr(dr("conpro"))
                If Not IsDBNull(dr("exento")) Then _exento = CStr(dr("exento"))
                If Not IsDBNull(dr("tipo")) Then _tipo = CStr(dr("tipo"))
                If Not IsDBNull(dr("item")) Then _item = CStr(dr("item"))
                If Not IsDBNull(dr("cerrado")) Then _cerrado = CStr(dr("cerrado"))
                If Not IsDBNull(dr("motivoCierre")) Then _motivoCierre = CStr(dr("motivoCierre"))
                If Not IsDBNull(dr("marcaexento")) Then _marcaexento = CStr(dr("marcaexento"))
                ' The flag and result are set only after every column has been copied, so an
                ' exception on any column name stops before either is set.
                _isondatabase = True
                Leer = True
            Else
                _isondatabase = False
                Leer = False
            End If
            dr.Close()
            _bd.CerrarBD()
        End If
    End Function

    ''' <summary>
    ''' Loads the wider set of header data used by sp_Vendocumento_signature_enc: the SII code,
    ''' customer check digit, name, business line and branch address, three references with their
    ''' dates, motivo and maniva. The result goes through retorno, so an empty _numinv gives False
    ''' without touching the database. Only the reader is closed here; CerrarBD is not called.
    ''' </summary>
    Public Function LeerSignature() As Boolean
        Dim dr As SqlClient.SqlDataReader
        Dim myQuery As String
        Dim retorno As Boolean = False

        myQuery = "exec sp_Vendocumento_signature_enc "
        myQuery &= codigodoc
        ' The second argument is the fixed value 50, not a field of this class.
        myQuery &= ", 50"
        myQuery &= ", " & _numinv

        If _numinv <> "" Then
            dr = _bd.obtenerDatos(myQuery)
            If dr.Read Then
                If Not IsDBNull(dr("codsii")) Then _codsii = CStr(dr("codsii"))
                If Not IsDBNull(dr("fecdoc")) Then _fecdoc = CStr(dr("fecdoc"))
                If Not IsDBNull(dr("codpag")) Then _codpag = CStr(dr("codpag"))
                If Not IsDBNull(dr("fecven")) Then _fecven = CStr(dr("fecven"))
                If Not IsDBNull(dr("rutcte")) Then _rutcte = CStr(dr("rutcte"))
                If Not IsDBNull(dr("digcte")) Then _digcte = CStr(dr("digcte"))
                If Not IsDBNull(dr("nomcte")) Then _nomcte = CStr(dr("nomcte"))
                If Not IsDBNull(dr("gircte")) Then _gircte = CStr(dr("gircte"))
                If Not IsDBNull(dr("dirsuc")) Then _dirsuc = CStr(dr("dirsuc"))
                If Not IsDBNull(dr("subtotal")) Then _subtotal = CStr(dr("subtotal"))
                If Not IsDBNull(dr("exento")) Then _exento = CStr(dr("exento"))
                If Not IsDBNull(dr("descuentos")) Then _descuentos = CStr(dr("descuentos"))
                If Not IsDBNull(dr("total")) Then _total = CStr(dr("total"))
                If Not IsDBNull(dr("iva")) Then _iva = CStr(dr("iva"))
                If Not IsDBNull(dr("coment")) Then _coment = CStr(dr("coment"))
                If Not IsDBNull(dr("tipref1")) Then _tipref1 = CStr(dr("tipref1"))
                If Not IsDBNull(dr("docref1")) Then _docref1 = CStr(dr("docref1"))
                If Not IsDBNull(dr("fecref1")) Then _fecref1 = CStr(dr("fecref1"))
                If Not IsDBNull(dr("tipref2")) Then _tipref2 = CStr(dr("tipref2"))
                If Not IsDBNull(dr("docref2")) Then _docref2 = CStr(dr("docref2"))
                If Not IsDBNull(dr("fecref2")) Then _fecref2 = CStr(dr("fecref2"))
                If Not IsDBNull(dr("tipref3")) Then _tipref3 = CStr(dr("tipref3"))
                If Not IsDBNull(dr("docref3")) Then _docref3 = CStr(dr("docref3"))
                If Not IsDBNull(dr("fecref3")) Then _fecref3 = CStr(dr("fecref3"))
                If Not IsDBNull(dr("motivo")) Then _motivo = CStr(dr("motivo"))
                If Not IsDBNull(dr("maniva")) Then _maniva = CStr(dr("maniva"))
                If Not IsDBNull(dr("neto")) Then _neto = CStr(dr("neto"))

                _isondatabase = True
                retorno = True
            Else
                _isondatabase = False
                retorno = False
            End If
            dr.Close()
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Runs a direct UPDATE on the header that matches the given code and number, not the module's
    ''' codigodoc, because the parameter shadows it. cerrado gets quehago, and estado is set to 4
    ''' whatever quehago is. The reason is taken from _motivoCierre with quotes doubled, so "can't"
    ''' is stored through the literal 'can''t'. It returns True without checking how many rows
    ''' changed.
    ''' </summary>
    Public Function CerrarAbrir(ByVal codigodoc As Integer, ByVal numero As Integer, ByVal quehago As Integer) As Boolean
        Dim myQuery As String
        myQuery = "UPDATE invEncabezado "
        myQuery &= " SET  cerrado = " & quehago
        myQuery &= " ,  estado =4 "
        myQuery &= " ,MotivoCierre = '" & Replace(_motivoCierre, "'", "''") & "' "
        myQuery &= " WHERE (coddoc = " & codigodoc & ") "
        myQuery &= " AND   (numinv = " & numero & ") "
        _bd.EjecutarSQL(myQuery, False, True)

        ' Keeps the in-memory flag in step with the row; _estado is not changed to 4 here, so call
        ' Leer to see the stored state.
        _cerrado = CStr(quehago)
        Return True
    End Function

    ''' <summary>
    ''' Saves the header through one of four stored procedures chosen by the document code. The call
    ''' passes about fifty positional arguments. Their order must match the chosen procedure's
    ''' parameter list, because adding or removing one shifts every argument after it. bodori and
    ''' desori default to 0 and are sent near the end. The method always returns True.
    ''' </summary>
    Public Function Grabar(Optional ByVal bodori As Integer = 0, Optional ByVal desori As Integer = 0) As Boolean
        Dim myquery As String

        ' Code mapping: 6 to 8 use the _N procedure, 3 uses _T, 1, 4 and 111 use _A, and every
        ' other code uses _R.
        Select Case MdlVariables.codigodoc
            Case "6" To "8"
                myquery = "exec sp_InvGrabar_Encabezado_N "
            Case "3"
                myquery = "exec sp_InvGrabar_Encabezado_T "
            Case "1", "4", "111"
                myquery = "exec sp_InvGrabar_Encabezado_A "
            Case Else
                myquery = "exec sp_InvGrabar_Encabezado_R "
        End Select

        myquery &= codigodoc
        ' _numinv, like _rutcte, has no "0" guard, so it must be non-empty or the argument list
        ' gets an empty slot.
        myquery &= "," & _numinv
        ' The "0" prefix turns an empty field into the number 0 and leaves a number's value
        ' unchanged: "" sends ",0" and "33" sends ",033".
        myquery &= ",0" & _numleg
        ' Dates are sent quoted, in whatever text form the field holds, and are not quote-escaped.
        myquery &= ",'" & _fecdoc & "'"
        myquery &= ",'" & _fecven & "'"
        myquery &= "," & _rutcte
        myquery &= ",0" & _tipref1
        myquery &= ",0" & _docref1
        myquery &= ",0" & _tipref2
        myquery &= ",0" & _docref2
        myquery &= ",0" & _tipref3
        myquery &= ",0" & _docref3
        myquery &= ",0" & _codmon
        myquery &= ",0" & _monpar
        myquery &= ",0" & _codbod
        myquery &= ",0" & _boddes
        myquery &= ",0" & _codcen
        myquery &= ",'" & _flgimp & "'"
        ' Single quotes are doubled so user text cannot end the SQL string literal early.
        myquery &= ",'" & Replace(_glosa, "'", "''") & "'"
        myquery &= ",'" & Replace(_gloser, "'", "''") & "'"
        myquery &= ",0" & _subtotal
        myquery &= ",0" & _descuentos
        myquery &= ",0" & _recargos
        myquery &= ",0" & _neto
        myquery &= ",0" & _iva
        ' String.Replace is called on these two fields, so they must be set (not Nothing) before
        ' saving; "1234,5" is sent as 01234.5.
        myquery &= ",0" & _total.Replace(",", ".")
        myquery &= ",0" & _cantidad_total.Replace(",", ".")
        ' Only codes 6 to 8 send these six extra amounts, which is why the _N procedure takes six
        ' more parameters than the others.
        If codigodoc >= 6 And codigodoc <= 8 Then
            myquery &= ",0" & _subtotaladi.Replace(",", ".")
            myquery &= ",0" & _descuentosadi.Replace(",", ".")
            myquery &= ",0" & _recargosadi.Replace(",", ".")
            myquery &= ",0" & _netoadi.Replace(",", ".")
            myquery &= ",0" & _ivaadi.Replace(",", ".")
            myquery &= ",0" & _totaladi.Replace(",", ".")
        End If
        myquery &= ",0" & _estado
        myquery &= ",0" & _codpag
        myquery &= ",0" & _plapag
        myquery &= ",0" & _codlis
        myquery &= ",'" & Replace(_coment, "'", "''") & "'"
        myquery &= ",0" & _codsuc
        myquery &= ",0" & _codcon
        myquery &= ",0" & _conpro
        myquery &= ",0" & _exento
        ' The creating and modifying user are both login_id, and both dates are today's date in
        ' short format from the current culture; the loging, fecing, logmod and fecmod fields are
        ' ignored.
        myquery &= ",'" & login_id & "'"
        myquery &= ",'" & Date.Today.ToShortDateString().Trim & "'"
        myquery &= ",'" & login_id & "'"
        myquery &= ",'" & Date.Today.ToShortDateString().Trim & "'"
        ' The bodori and desori arguments are sent with the same "0" prefix as the fields.
        myquery &= ",0" & bodori
        myquery &= ",0" & desori
        ' Trailing arguments depend on the same mapping: _N gets tipo then marcaexento, _T gets
        ' nothing more, _A gets tipo, and _R gets item.
        Select Case MdlVariables.codigodoc
            Case "6" To "8"
                myquery &= ",0" & _tipo
                myquery &= ",0" & _marcaexento
            Case "3"
            Case "1", "4", "111"
                myquery &= ",0" & _tipo
            Case Else
                myquery &= ",0" & _item
        End Select

        ' Any error handling belongs to EjecutarSQL; this method goes on to mark the header as
        ' stored and report success.
        _bd.EjecutarSQL(myquery, False, True)
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Saves the header through the single _OC procedure. The first part of the argument list
    ''' matches Grabar. After that, it always sends the six "adi" amounts, does no comma-to-dot swap
    ''' and adds no trailing tipo, marcaexento or item, so decimal amounts must already use a dot.
    ''' Returns True.
    ''' </summary>
    Public Function GrabarOC(Optional ByVal bodori As Integer = 0, Optional ByVal desori As Integer = 0) As Boolean
        Dim myquery As String

        myquery = "exec sp_InvGrabar_Encabezado_OC "

        myquery &= codigodoc
        myquery &= "," & _numinv
        myquery &= ",0" & _numleg
        myquery &= ",'" & _fecdoc & "'"
        myquery &= ",'" & _fecven & "'"
        myquery &= "," & _rutcte
        myquery &= ",0" & _tipref1
        myquery &= ",0" & _docref1
        myquery &= ",0" & _tipref2
        myquery &= ",0" & _docref2
        myquery &= ",0" & _tipref3
        myquery &= ",0" & _docref3
        myquery &= ",0" & _codmon
        myquery &= ",0" & _monpar
        myquery &= ",0" & _codbod
        myquery &= ",0" & _boddes
        myquery &= ",0" & _codcen
        myquery &= ",'" & _flgimp & "'"
        myquery &= ",'" & Replace(_glosa, "'", "''") & "'"
        myquery &= ",'" & Replace(_gloser, "'", "''") & "'"
        myquery &= ",0" & _subtotal
        myquery &= ",0" & _descuentos
        myquery &= ",0" & _recargos
        myquery &= ",0" & _neto
        myquery &= ",0" & _iva
        ' Unlike Grabar, total and cantidad_total go out unchanged, so a value like "12,5" would
        ' add an extra comma to the argument list.
        myquery &= ",0" & _total
        myquery &= ",0" & _cantidad_total
        myquery &= ",0" & _subtotaladi
        myquery &= ",0" & _descuentosadi
        myquery &= ",0" & _recargosadi
        myquery &= ",0" & _netoadi
        myquery &= ",0" & _ivaadi
        myquery &= ",0" & _totaladi
        myquery &= ",0" & _estado
        myquery &= ",0" & _codpag
        myquery &= ",0" & _plapag
        myquery &= ",0" & _codlis
        myquery &= ",'" & Replace(_coment, "'", "''") & "'"
        myquery &= ",0" & _codsuc
        myquery &= ",0" & _codcon
        myquery &= ",0" & _conpro
        myquery &= ",0" & _exento
        myquery &= ",'" & login_id & "'"
        myquery &= ",'" & Date.Today.ToShortDateString().Trim & "'"
        myquery &= ",'" & login_id & "'"
        myquery &= ",'" & Date.Today.ToShortDateString().Trim & "'"
        myquery &= ",0" & bodori
        myquery &= ",0" & desori

        _bd.EjecutarSQL(myquery, False, True)
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Deletes the document through a procedure chosen by code, passing the number and both
    ''' warehouse codes. The pairing differs from Grabar: here codes 1 and 4 use _R and all other
    ''' codes, 111 included, use _A. It always returns True.
    ''' </summary>
    Public Function Borrar() As Boolean
        Dim myquery As String

        Select Case MdlVariables.codigodoc
            Case "6" To "8"
                myquery = "exec sp_InvBorrar_Documento_N "
            Case "3"
                myquery = "exec sp_InvBorrar_Documento_T "
            Case "1", "4"
                myquery = "exec sp_InvBorrar_Documento_R "
            Case Else
                myquery = "exec sp_InvBorrar_Documento_A "
        End Select
        myquery &= codigodoc
        myquery &= "," & _numinv
        ' The warehouse codes are sent with the "0" guard, so unset ones are passed as 0.
        myquery &= ",0" & _codbod
        myquery &= ",0" & _boddes

        _bd.EjecutarSQL(myquery, False, True)

        Return True
    End Function

    ''' <summary>
    ''' Stores in _numinv the number that sp_InvUltimo_Docto returns for the current code, changing
    ''' no other field. It returns True when a row comes back. When there is no row, or codigodoc is
    ''' empty, it returns the default False. Only the reader is closed.
    ''' </summary>
    Public Function UltimoDocto() As Boolean
        Dim dr As SqlClient.SqlDataReader

        Dim myquery As String = "exec sp_InvUltimo_Docto "
        myquery &= codigodoc

        If codigodoc <> "" Then
            dr = _bd.obtenerDatos(myquery)
            If dr.Read Then
                ' A null numinv column still gives True but leaves _numinv as it was.
                If Not IsDBNull(dr("numinv")) Then _numinv = CStr(dr("numinv"))
                UltimoDocto = True
            Else
                UltimoDocto = False
            End If
            dr.Close()
        End If
    End Function

    ''' <summary>
    ''' Runs sp_InvBuscaSolicitudenConsumo for request _numsol and copies the returned numinv into
    ''' _numinv. The guard tests codigodoc, not _numsol, so an empty _numsol still runs the
    ''' procedure with no argument. It returns True on a row and False otherwise.
    ''' </summary>
    Public Function BuscaSolicitud() As Boolean
        Dim dr As SqlClient.SqlDataReader

        Dim myquery As String = "exec sp_InvBuscaSolicitudenConsumo "
        myquery &= _numsol

        If codigodoc <> "" Then
            dr = _bd.obtenerDatos(myquery)
            If dr.Read Then
                If Not IsDBNull(dr("numinv")) Then _numinv = CStr(dr("numinv"))
                BuscaSolicitud = True
            Else
                BuscaSolicitud = False
            End If
            dr.Close()
        End If
    End Function

    ''' <summary>
    ''' Marks the document as printed by sending a literal 'S' flag. The call text is built first
    ''' but runs only when codigodoc, _grudoc and _numinv are all non-empty. Otherwise it returns
    ''' False without touching the database.
    ''' </summary>
    Public Function MarcaImpreso() As Boolean
        Dim myquery As String
        myquery = "exec sp_VenMarca_Impreso "
        myquery &= codigodoc
        myquery &= ", " & _grudoc
        myquery &= ", " & _numinv
        myquery &= ", 'S'"

        If codigodoc <> "" And _grudoc <> "" And _numinv <> "" Then
            _bd.EjecutarSQL(myquery, False, True)
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Returns 1 when at least one detail line of document code 8 with this number has salcan above
    ''' zero, and 0 otherwise. top(1) is enough because only the existence of a row matters. For
    ''' example, lines with salcan 0, 0 and 3 give 1, and lines that are all 0 give 0. _numinv is
    ''' inserted unquoted, so it must be a non-empty number.
    ''' </summary>
    Public Function ConsultaEstadoSolicitud() As Integer
        Dim dr As SqlClient.SqlDataReader
        Dim retorno As Integer = 0
        Dim myQuery As String = " SELECT  top(1) NUMINV FROM invDetalle WHERE (coddoc = 8 AND NUMINV=" & _numinv & ")"
        myQuery &= " AND invDetalle.salcan > 0"
        dr = _bd.obtenerDatos(myQuery)
        If dr.Read Then
            retorno = 1
        End If
        dr.Close()
        Return retorno
    End Function

    ''' <summary>
    ''' Writes the given state to the code-8 header that has this number, using a direct UPDATE. The
    ''' state comes in as an argument and is not derived here. _estado is not updated, and the
    ''' method returns True without checking how many rows changed.
    ''' </summary>
    Public Function ActualizaEstadoSolicitud(estado As Integer) As Boolean
        Dim myQuery As String = "UPDATE invencabezado SET estado=" & estado
        myQuery &= " WHERE CODDOC=8 AND NUMINV=" & _numinv
        _bd.EjecutarSQL(myQuery, False, True)
        Return True
    End Function


End Class
