' Holds one InvDetalle row as string fields and moves it between those fields and the database
' through a BD helper built from the connection string. Callers set the properties, then call a
' Leer or Busca routine to load a row, a balance or a price into the fields, or call
' Grabar_Detalle or Borrar_Detalle to write or delete through stored procedures chosen by
' codigodoc. Every value placed into SQL text either passes through Numero, which throws on
' non-numeric text, or has its single quotes doubled inside a quoted literal. Decimal columns read
' back have commas turned into dots so they pass Numero when the line is saved later.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

''' <summary>
''' Every method builds its SQL as one concatenated string, so each value must be made safe before
''' it is added: numbers through Numero, text by doubling its quotes.
''' </summary>
Public Class ClsDetalleInv
    ''' <summary>
    ''' All values are kept as strings, numeric ones included, because they are spliced straight
    ''' into SQL text; numeric ones should use a dot as decimal separator.
    ''' </summary>
    Dim _numinv, _numlin, _codfam, _codsub, _codart, _nomart, _codbus, _coduni, _cantidad, _salcan As String
    Dim _saltot, _unialt, _canalt, _preuni, _pretot, _preuniadi, _pretotadi, _boddes, _glolin As String
    Dim _codbod, _costo, _docref, _fecent, _fecdoc, _numlinorden As String
    Dim _tipo_anu As String
    ''' <summary>
    ''' One BD instance per object, created in the constructor; every query and procedure call in
    ''' this class goes through it.
    ''' </summary>
    Dim _bd As BD
    ''' <summary>
    ''' Set to True after a row is found or written, and to False when a lookup finds nothing or
    ''' Borrar_Detalle succeeds.
    ''' </summary>
    Dim _isondatabase As Boolean

    Public Sub New(strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Returns the text unchanged if it is a plain decimal number with optional sign, fraction and
    ''' exponent (surrounding spaces allowed), otherwise throws ArgumentException. For example,
    ''' "12.5", " -3 " and "1e3" pass, while "1,5", "" and Nothing throw. Because of this, callers
    ''' prefix optional fields with "0": an empty or Nothing field becomes "0", and "7" becomes
    ''' "07", which is still valid.
    ''' </summary>
    Private Shared Function Numero(valor As String) As String
        If valor Is Nothing OrElse Not Regex.IsMatch(valor, "^\s*[+-]?(\d+(\.\d*)?|\.\d+)([eE][+-]?\d+)?\s*$") Then
            Throw New ArgumentException("Valor numérico no válido: " & valor)
        End If
        Return valor
    End Function

    Public Property numinv() As String
        Get
            Return _numinv
        End Get
        Set(ByVal Value As String)
            _numinv = Value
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

    Public Property numlin() As String
        Get
            Return _numlin
        End Get
        Set(ByVal Value As String)
            _numlin = Value
        End Set
    End Property

    Public Property numlinorden() As String
        Get
            Return _numlinorden
        End Get
        Set(ByVal value As String)
            _numlinorden = value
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

    Public Property codbod() As String
        Get
            Return _codbod
        End Get
        Set(ByVal Value As String)
            _codbod = Value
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

    ''' <summary>
    ''' Runs sp_InvSaldo_Art_Orden with docref and codbus and copies the salcan column of the first
    ''' returned row into _salcan. Returns False and leaves _salcan unchanged when no row comes
    ''' back.
    ''' </summary>
    Function Busca_Articulo_Orden() As Boolean
        Dim reg As SqlClient.SqlDataReader
        Dim strSql As String

        strSql = "sp_InvSaldo_Art_Orden "
        strSql = strSql & Numero(_docref)
        strSql = strSql & ", '" & Replace(_codbus, "'", "''") & "'"

        ' The reader's value is assigned to a String field by implicit conversion, with no comma
        ' replacement.
        reg = _bd.obtenerDatos(strSql)
        If reg.Read Then
            _salcan = reg.Item("salcan")
            _isondatabase = True
            Busca_Articulo_Orden = True
        Else
            _isondatabase = False
            Busca_Articulo_Orden = False
        End If
        reg.Close()
    End Function
    ''' <summary>
    ''' Runs sp_InvSaldo_Art_Bodega with codbod and codbus and loads saltot. It returns True whether
    ''' or not a row exists; with no row, _saltot becomes "0".
    ''' </summary>
    Function Busca_Articulo_Bodega() As Boolean
        Dim reg As SqlClient.SqlDataReader
        Dim strSql As String

        strSql = "sp_InvSaldo_Art_Bodega "
        strSql = strSql & Numero(_codbod)
        strSql = strSql & ", '" & Replace(_codbus, "'", "''") & "'"

        reg = _bd.obtenerDatos(strSql)
        If reg.Read Then
            _saltot = reg.Item("saltot")
            _isondatabase = True
            Busca_Articulo_Bodega = True
        Else
            _saltot = 0
            Busca_Articulo_Bodega = True
        End If
        reg.Close()
        ' Unlike the other lookups, this one also calls CerrarBD on the helper after closing the
        ' reader.
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Loads the line of a production order (coddoc 6) whose numinv equals docref, whose codbus
    ''' matches and whose line number equals numlinorden. Only the first matching row is read. A
    ''' column that is NULL leaves its field at its previous value, so stale data can survive a
    ''' partial row. This overwrites _numlin and _numlinorden with the order row's values but does
    ''' not read fecdoc.
    ''' </summary>
    Function Leer_Articulo_Orden() As Boolean
        Dim reg As SqlClient.SqlDataReader
        Dim strSql As String

        strSql = " SELECT * FROM InvDetalle "
        'Orden de Producción
        strSql = strSql & " WHERE coddoc = 6"
        strSql = strSql & " AND   numinv = " & Numero(_docref)
        strSql = strSql & " AND   codbus = '" & Replace(_codbus, "'", "''") & "'"
        strSql = strSql & " AND   numlin = " & Numero(_numlinorden)

        reg = _bd.obtenerDatos(strSql)
        If reg.Read Then
            If Not IsDBNull(reg.Item("numlin")) Then _numlin = reg.Item("numlin")
            If Not IsDBNull(reg.Item("codfam")) Then _codfam = reg.Item("codfam")
            If Not IsDBNull(reg.Item("codsub")) Then _codsub = reg.Item("codsub")
            If Not IsDBNull(reg.Item("codart")) Then _codart = reg.Item("codart")
            If Not IsDBNull(reg.Item("codbus")) Then _codbus = reg.Item("codbus")
            If Not IsDBNull(reg.Item("fecent")) Then _fecent = reg.Item("fecent")
            If Not IsDBNull(reg.Item("coduni")) Then _coduni = reg.Item("coduni")
            ' The comma-to-dot replacements make decimals formatted with a comma (for example
            ' "12,50" becomes "12.50") acceptable to Numero when Grabar_Detalle later reuses them.
            If Not IsDBNull(reg.Item("cantidad")) Then _cantidad = Replace(reg.Item("cantidad"), ",", ".")
            If Not IsDBNull(reg.Item("salcan")) Then _salcan = Replace(reg.Item("salcan"), ",", ".")
            If Not IsDBNull(reg.Item("unialt")) Then _unialt = reg.Item("unialt")
            If Not IsDBNull(reg.Item("canalt")) Then _canalt = Replace(reg.Item("canalt"), ",", ".")
            If Not IsDBNull(reg.Item("preuni")) Then _preuni = Replace(reg.Item("preuni"), ",", ".")
            If Not IsDBNull(reg.Item("pretot")) Then _pretot = Replace(reg.Item("pretot"), ",", ".")
            If Not IsDBNull(reg.Item("preuniadi")) Then _preuniadi = Replace(reg.Item("preuniadi"), ",", ".")
            If Not IsDBNull(reg.Item("pretotadi")) Then _pretotadi = Replace(reg.Item("pretotadi"), ",", ".")
            If Not IsDBNull(reg.Item("codbod")) Then _codbod = reg.Item("codbod")
            If Not IsDBNull(reg.Item("boddes")) Then _boddes = reg.Item("boddes")
            If Not IsDBNull(reg.Item("numlinorden")) Then _numlinorden = reg.Item("numlinorden")
            If Not IsDBNull(reg.Item("glolin")) Then _glolin = reg.Item("glolin")

            _isondatabase = True
            Leer_Articulo_Orden = True
        Else
            _isondatabase = False
            Leer_Articulo_Orden = False
        End If
        reg.Close()
    End Function

    ''' <summary>
    ''' Reads the first InvDetalle row for codigodoc and numinv into the fields, with the same
    ''' NULL-keeps-old-value rule as Leer_Articulo_Orden; it reads fecdoc but not numlinorden.
    ''' </summary>
    Function Leer_Detalle() As Boolean
        Dim reg As SqlClient.SqlDataReader
        Dim strSql As String

        ' An empty or Nothing numinv exits with the Boolean default False before any query is
        ' built.
        If _numinv = "" Then Exit Function
        strSql = " SELECT * FROM InvDetalle "
        strSql = strSql & " WHERE coddoc = " & Numero(codigodoc)
        strSql = strSql & " AND   numinv = " & Numero(_numinv)
        reg = _bd.obtenerDatos(strSql)
        If reg.Read Then
            If Not IsDBNull(reg.Item("numlin")) Then _numlin = reg.Item("numlin")
            If Not IsDBNull(reg.Item("codfam")) Then _codfam = reg.Item("codfam")
            If Not IsDBNull(reg.Item("codsub")) Then _codsub = reg.Item("codsub")
            If Not IsDBNull(reg.Item("codart")) Then _codart = reg.Item("codart")
            If Not IsDBNull(reg.Item("codbus")) Then _codbus = reg.Item("codbus")
            If Not IsDBNull(reg.Item("fecdoc")) Then _fecdoc = reg.Item("fecdoc")
            If Not IsDBNull(reg.Item("fecent")) Then _fecent = reg.Item("fecent")
            If Not IsDBNull(reg.Item("coduni")) Then _coduni = reg.Item("coduni")
            If Not IsDBNull(reg.Item("cantidad")) Then _cantidad = Replace(reg.Item("cantidad"), ",", ".")
            If Not IsDBNull(reg.Item("salcan")) Then _salcan = Replace(reg.Item("salcan"), ",", ".")
            If Not IsDBNull(reg.Item("unialt")) Then _unialt = reg.Item("unialt")
            If Not IsDBNull(reg.Item("canalt")) Then _canalt = Replace(reg.Item("canalt"), ",", ".")
            If Not IsDBNull(reg.Item("preuni")) Then _preuni = Replace(reg.Item("preuni"), ",", ".")
            If Not IsDBNull(reg.Item("pretot")) Then _pretot = Replace(reg.Item("pretot"), ",", ".")
            If Not IsDBNull(reg.Item("preuniadi")) Then _preuniadi = Replace(reg.Item("preuniadi"), ",", ".")
            If Not IsDBNull(reg.Item("pretotadi")) Then _pretotadi = Replace(reg.Item("pretotadi"), ",", ".")
            If Not IsDBNull(reg.Item("codbod")) Then _codbod = reg.Item("codbod")
            If Not IsDBNull(reg.Item("boddes")) Then _boddes = reg.Item("boddes")
            If Not IsDBNull(reg.Item("glolin")) Then _glolin = reg.Item("glolin")

            _isondatabase = True
            Leer_Detalle = True
        Else
            _isondatabase = False
            Leer_Detalle = False
        End If
        reg.Close()
    End Function

    ''' <summary>
    ''' Writes the line through one of four procedures chosen by codigodoc. The arguments are
    ''' positional, so their order here must match the chosen procedure's parameter list. Any field
    ''' that fails Numero throws before anything is sent to the database. On success the method
    ''' returns True; on failure it returns False and leaves _isondatabase unchanged.
    ''' </summary>
    Function Grabar_Detalle() As Boolean
        Dim strSql As String

        Select Case codigodoc
            Case 6 To 8
                strSql = "sp_InvGrabar_Detalle_N "
            Case 3
                strSql = "sp_InvGrabar_Detalle_T "
            Case 1, 4, 111
                strSql = "sp_InvGrabar_Detalle_A "
            Case Else
                strSql = "sp_InvGrabar_Detalle_R "
        End Select
        strSql = strSql & Numero(codigodoc)
        strSql = strSql & "," & Numero(_numinv)
        ' login_id and the current date are each passed twice, in the two slots after the document
        ' number.
        strSql = strSql & ",'" & Replace(login_id, "'", "''") & "'"
        ' ToShortDateString follows the current culture, so the date text reaching the procedure
        ' depends on the machine's regional settings.
        strSql = strSql & ",'" & Now.ToShortDateString & "'"
        strSql = strSql & ",'" & Replace(login_id, "'", "''") & "'"
        strSql = strSql & ",'" & Now.ToShortDateString & "'"
        strSql = strSql & "," & Numero(_codbod)
        ' boddes is optional here and gets the "0" prefix, while codbod, numlin, coduni, cantidad,
        ' salcan, unialt, preuni and costo are required and throw if empty.
        strSql = strSql & "," & Numero("0" & _boddes)
        strSql = strSql & "," & Numero(_numlin)
        strSql = strSql & ",'" & Replace(_codfam, "'", "''") & "'"
        strSql = strSql & ",'" & Replace(_codsub, "'", "''") & "'"
        strSql = strSql & ",'" & Replace(_codart, "'", "''") & "'"
        strSql = strSql & ",'" & Replace(_nomart, "'", "''") & "'"
        strSql = strSql & ",'" & Replace(_codbus, "'", "''") & "'"
        strSql = strSql & "," & Numero(_coduni)
        strSql = strSql & "," & Numero(_cantidad)
        strSql = strSql & "," & Numero(_salcan)
        strSql = strSql & "," & Numero(_unialt)
        strSql = strSql & "," & Numero("0" & _canalt)
        strSql = strSql & "," & Numero(_preuni)
        ' Only pretot has its commas replaced at this point; the other amounts must already use a
        ' dot.
        strSql = strSql & "," & Numero(_pretot.Replace(",", "."))
        ' Only the _N procedure (codigodoc 6 to 8) receives these two extra arguments, so every
        ' later argument shifts by two positions for that procedure.
        If codigodoc >= 6 And codigodoc <= 8 Then
            strSql = strSql & "," & Numero("0" & _preuniadi)
            strSql = strSql & "," & Numero("0" & _pretotadi)
        End If
        ' codbod and boddes are sent a second time here, both with the "0" prefix.
        strSql = strSql & "," & Numero("0" & _codbod)
        strSql = strSql & "," & Numero("0" & _boddes)
        strSql = strSql & ",'" & Replace(Trim(_glolin), "'", "''") & "'"
        strSql = strSql & "," & Numero(_costo)
        strSql = strSql & ",'" & Replace(_fecent, "'", "''") & "'"
        strSql = strSql & ",'" & Replace(_fecdoc, "'", "''") & "'"

        strSql = strSql & "," & Numero("0" & _numlinorden)

        If Not _bd.EjecutarSQL(strSql, False, True) Then Return False
        _isondatabase = True
        Return True

    End Function
    ''' <summary>
    ''' Deletes through a procedure chosen by codigodoc, passing the document, the two warehouse
    ''' codes and tipo_anu. Here 1 and 4 go to _R and 2 and 5 to _A, a different pairing from
    ''' Grabar_Detalle, so the two Select Case blocks must be kept in step separately. An empty
    ''' codbod, boddes or tipo_anu is sent as 0.
    ''' </summary>
    Function Borrar_Detalle() As Boolean
        Dim strSql As String

        Select Case codigodoc
            Case 2, 5
                strSql = "sp_InvBorrar_Documento_A "
            Case 6 To 8
                strSql = "sp_InvBorrar_Documento_N "
            Case 1, 4
                strSql = "sp_InvBorrar_Documento_R "
            Case Else
                strSql = "sp_InvBorrar_Documento_T "
        End Select
        strSql = strSql & Numero(codigodoc)
        strSql = strSql & "," & Numero(_numinv)
        strSql = strSql & "," & Numero("0" & _codbod)
        strSql = strSql & "," & Numero("0" & _boddes)
        strSql = strSql & "," & Numero("0" & _tipo_anu)
        If Not _bd.EjecutarSQL(strSql, False, True) Then Return False
        _isondatabase = False
        Return True
    End Function

    ''' <summary>
    ''' Returns the cantidad of the first InvDetalle row for the given document and codbus, or 0
    ''' when there is none. The two integer parameters are concatenated directly, without Numero.
    ''' </summary>
    Function Stock_articulo(codigod As Integer, numdoc As Integer, codarti As String) As Double
        Dim reg As SqlClient.SqlDataReader
        Dim strSql As String

        Stock_articulo = 0

        strSql = " SELECT cantidad FROM InvDetalle "
        strSql = strSql & " WHERE coddoc = " & codigod
        strSql = strSql & " AND   numinv = " & numdoc
        strSql = strSql & " AND   codbus = '" & Replace(codarti, "'", "''") & "'"

        reg = _bd.obtenerDatos(strSql)
        If reg.Read Then
            Stock_articulo = reg.Item("cantidad")
        End If
        reg.Close()

    End Function

    ''' <summary>
    ''' Resets _preuni to 0, then runs sp_InvBuscaPrecio with the code and rutcte. It returns True
    ''' whenever a row exists, even if its preuni is NULL, which leaves _preuni at 0. The ByRef
    ''' arguments are only read.
    ''' </summary>
    Function BuscaPrecio(ByRef codbus As String, ByRef rutcte As Integer) As Boolean
        Dim reg As SqlClient.SqlDataReader
        Dim strSql As String

        BuscaPrecio = False
        _preuni = 0
        strSql = "exec sp_InvBuscaPrecio '" & Replace(codbus, "'", "''") & "' , " & rutcte
        reg = _bd.obtenerDatos(strSql)
        If reg.Read Then
            If Not IsDBNull(reg.Item("preuni")) Then
                _preuni = reg.Item("preuni")
            End If
            BuscaPrecio = True
        End If
        reg.Close()
    End Function
    ''' <summary>
    ''' Same procedure called with only the code. Unlike BuscaPrecio, it does not reset _preuni
    ''' first, so when there is no row or the price is NULL, the previous price stays in the field.
    ''' </summary>
    Public Function BuscaPrecioSinRut(ByRef codbus As String) As Boolean
        Dim reg As SqlClient.SqlDataReader
        Dim strSql As String

        BuscaPrecioSinRut = False
        strSql = "exec sp_InvBuscaPrecio '" & Replace(codbus, "'", "''") & "'"
        reg = _bd.obtenerDatos(strSql)
        If reg.Read Then
            If Not IsDBNull(reg.Item("preuni")) Then
                _preuni = reg.Item("preuni")
            End If
            BuscaPrecioSinRut = True
        End If
        reg.Close()
    End Function

End Class
