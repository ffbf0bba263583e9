' Holds one detail line of a document as string fields and moves it between those fields and the
' database by building SQL text. Leer_Detalle loads a line with a SELECT, Busca_Articulo_Bodega
' fetches a stock total, and Grabar_Detalle and Borrar_Detalle call stored procedures whose names
' are chosen by Operatoria. Numeric fields reach the SQL through Numero or NumeroCero, which check
' that the value parses as an invariant decimal and throw before any statement is run. Text values
' are wrapped in single quotes, with any quotes inside them doubled. _isondatabase records the
' outcome of the last lookup or successful write.
Imports System.Data.SqlClient
Imports System.Globalization
Public Class ClsDetDoc
    ''' <summary>
    ''' Every value, numbers and dates included, is kept as a string. Numeric values must use a '.'
    ''' decimal point and no group separators, because Numero later accepts only that form: "12.5"
    ''' passes but "12,5" does not.
    ''' </summary>
    Private _numinv As String
    Private _numlin As String
    Private _codfam As String
    Private _codsub As String
    Private _codart As String
    Private _nomart As String
    Private _codbus As String
    Private _coduni As String
    Private _cantidad As String
    Private _salcan As String
    Private _saltot As String
    Private _unialt As String
    Private _canalt As String
    Private _preuni As String
    Private _pretot As String
    Private _preuniadi As String
    Private _pretotadi As String
    Private _boddes As String
    Private _glolin As String
    Private _codbod As String
    Private _costo As String
    Private _docref As String
    Private _fecent As String
    Private _fecdoc As String
    Private _numlinorden As String
    Private _Operatoria As String
    Private _Grudoc As String
    Private _tipo_anu As String
    ''' <summary>
    ''' Built once in the constructor from the connection string; every query and procedure call in
    ''' this class goes through it.
    ''' </summary>
    Dim _bd As BD
    ''' <summary>
    ''' True after a lookup finds the row or Grabar_Detalle succeeds. False after a lookup misses or
    ''' Borrar_Detalle succeeds. A failed write leaves it as it was.
    ''' </summary>
    Dim _isondatabase As Boolean
    Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub
    Property numinv() As String
        Get
            Return _numinv
        End Get
        Set(ByVal value As String)
            _numinv = value
        End Set
    End Property
    Property Grudoc() As String
        Get
            Return _Grudoc
        End Get
        Set(ByVal value As String)
            _Grudoc = value
        End Set
    End Property
    ''' <summary>
    ''' Sent by Grabar_Detalle as quoted text with no format check. Leer_Detalle does not load it,
    ''' so the caller must set it before saving.
    ''' </summary>
    Property fecdoc() As String
        Get
            Return _fecdoc
        End Get
        Set(ByVal value As String)
            _fecdoc = value
        End Set
    End Property
    ''' <summary>
    ''' Chooses the stored procedure in Grabar_Detalle and Borrar_Detalle. "=" and "+" each have
    ''' their own case, and any other value, Nothing included, falls to the default case.
    ''' </summary>
    Property Operatoria() As String
        Get
            Return _Operatoria
        End Get
        Set(ByVal value As String)
            _Operatoria = value
        End Set
    End Property
    Property numlin() As String
        Get
            Return _numlin
        End Get
        Set(ByVal value As String)
            _numlin = value
        End Set
    End Property
    ''' <summary>
    ''' Only sent, as the last argument of Grabar_Detalle, where an empty value becomes 0.
    ''' Leer_Detalle does not fill it.
    ''' </summary>
    Property numlinorden() As String
        Get
            Return _numlinorden
        End Get
        Set(ByVal value As String)
            _numlinorden = value
        End Set
    End Property
    Property codfam() As String
        Get
            Return _codfam
        End Get
        Set(ByVal value As String)
            _codfam = value
        End Set
    End Property
    Property codsub() As String
        Get
            Return _codsub
        End Get
        Set(ByVal value As String)
            _codsub = value
        End Set
    End Property
    Property codart() As String
        Get
            Return _codart
        End Get
        Set(ByVal value As String)
            _codart = value
        End Set
    End Property
    Property nomart() As String
        Get
            Return _nomart
        End Get
        Set(ByVal value As String)
            _nomart = value
        End Set
    End Property
    Property codbus() As String
        Get
            Return _codbus
        End Get
        Set(ByVal value As String)
            _codbus = value
        End Set
    End Property
    Property fecent() As String
        Get
            Return _fecent
        End Get
        Set(ByVal value As String)
            _fecent = value
        End Set
    End Property
    Property coduni() As String
        Get
            Return _coduni
        End Get
        Set(ByVal value As String)
            _coduni = value
        End Set
    End Property
    Property cantidad() As String
        Get
            Return _cantidad
        End Get
        Set(ByVal value As String)
            _cantidad = value
        End Set
    End Property
    Property salcan() As String
        Get
            Return _salcan
        End Get
        Set(ByVal value As String)
            _salcan = value
        End Set
    End Property
    ''' <summary>
    ''' Filled only by Busca_Articulo_Bodega, taken straight from the reader without the
    ''' comma-to-dot step that Leer_Detalle applies to numeric columns.
    ''' </summary>
    Property saltot() As String
        Get
            Return _saltot
        End Get
        Set(ByVal value As String)
            _saltot = value
        End Set
    End Property
    Property unialt() As String
        Get
            Return _unialt
        End Get
        Set(ByVal value As String)
            _unialt = value
        End Set
    End Property
    Property canalt() As String
        Get
            Return _canalt
        End Get
        Set(ByVal value As String)
            _canalt = value
        End Set
    End Property
    Property codbod() As String
        Get
            Return _codbod
        End Get
        Set(ByVal value As String)
            _codbod = value
        End Set
    End Property
    Property preuni() As String
        Get
            Return _preuni
        End Get
        Set(ByVal value As String)
            _preuni = value
        End Set
    End Property
    Property preuniadi() As String
        Get
            Return _preuniadi
        End Get
        Set(ByVal value As String)
            _preuniadi = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to Grabar_Detalle through Numero rather than NumeroCero, and Leer_Detalle never loads
    ''' it, so it must be set before saving.
    ''' </summary>
    Property costo() As String
        Get
            Return _costo
        End Get
        Set(ByVal value As String)
            _costo = value
        End Set
    End Property
    Property pretot() As String
        Get
            Return _pretot
        End Get
        Set(ByVal value As String)
            _pretot = value
        End Set
    End Property
    Property pretotadi() As String
        Get
            Return _pretotadi
        End Get
        Set(ByVal value As String)
            _pretotadi = value
        End Set
    End Property
    Property boddes() As String
        Get
            Return _boddes
        End Get
        Set(ByVal value As String)
            _boddes = value
        End Set
    End Property
    Property glolin() As String
        Get
            Return _glolin
        End Get
        Set(ByVal value As String)
            _glolin = value
        End Set
    End Property
    Property docref() As String
        Get
            Return _docref
        End Get
        Set(ByVal value As String)
            _docref = value
        End Set
    End Property
    ''' <summary>
    ''' Used only by Borrar_Detalle, where it is sent as quoted text.
    ''' </summary>
    Property tipo_anu() As String
        Get
            Return _tipo_anu
        End Get
        Set(ByVal value As String)
            _tipo_anu = value
        End Set
    End Property

    ''' <summary>
    ''' Validates without converting. Once the text parses as a decimal with an optional leading
    ''' sign and a '.' point, it comes back unchanged, surrounding spaces included. For example, "
    ''' -2.5 " passes as it is, while "1,5", "1e3" and "$3" throw ArgumentException. Nothing and ""
    ''' are returned untouched, so each caller decides what an empty value means.
    ''' </summary>
    Private Shared Function Numero(ByVal value As String) As String
        Dim d As Decimal
        If String.IsNullOrEmpty(value) Then Return value
        If Not Decimal.TryParse(value, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, CultureInfo.InvariantCulture, d) Then
            Throw New ArgumentException("Valor numérico no válido: " & value)
        End If
        Return value
    End Function

    ''' <summary>
    ''' Numero for an argument that may be empty: Nothing and "" are sent as 0, any other value as
    ''' Numero returns it, so a signed value stays a single literal.
    ''' </summary>
    Private Shared Function NumeroCero(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return "0"
        Return Numero(value)
    End Function

    ''' <summary>
    ''' Runs sp_Saldo_Art_Bodega with the warehouse code and the quoted search code, and keeps
    ''' saltot from the first row only. The result tells whether any row came back.
    ''' </summary>
    Public Function Busca_Articulo_Bodega() As Boolean
        Busca_Articulo_Bodega = False
        Dim strsql As String

        strsql = "sp_Saldo_Art_Bodega "
        strsql = strsql & Numero(_codbod)
        strsql = strsql & ", '" & Replace(_codbus, "'", "''") & "'"
        Dim mrs As SqlDataReader
        mrs = _bd.obtenerDatos(strsql)
        If mrs.Read Then
            _saltot = mrs.Item("saltot")
            _isondatabase = True
            Busca_Articulo_Bodega = True
        Else
            _isondatabase = False
            Busca_Articulo_Bodega = False
        End If
        mrs.Close()
    End Function
    ''' <summary>
    ''' Loads the first venDetalle row matching codigodoc, numinv and grudoc into the fields and
    ''' returns whether one was found. A NULL column leaves the field's earlier value in place, so a
    ''' reused object can mix old and new data.
    ''' </summary>
    Public Function Leer_Detalle() As Boolean

        Dim strsql As String
        _isondatabase = False
        Leer_Detalle = False
        ' The query text is built, and numinv and grudoc are validated, before the empty check. A
        ' bad Grudoc therefore throws even when numinv is empty.
        strsql = " SELECT * FROM venDetalle "
        strsql = strsql & " WHERE coddoc = " & codigodoc
        strsql = strsql & " AND   numinv = " & Numero(_numinv)
        strsql = strsql & " And grudoc = " & Numero(_Grudoc)
        ' Nothing also equals "" here, so an unset numinv returns False without querying.
        If _numinv = "" Then
            Exit Function
        Else
            Dim mrs As SqlDataReader
            mrs = _bd.obtenerDatos(strsql)
            If mrs.Read Then
                If Not IsDBNull(mrs.Item("numlin")) Then _numlin = mrs.Item("numlin")
                If Not IsDBNull(mrs.Item("codfam")) Then _codfam = mrs.Item("codfam")
                If Not IsDBNull(mrs.Item("codsub")) Then _codsub = mrs.Item("codsub")
                If Not IsDBNull(mrs.Item("codart")) Then _codart = mrs.Item("codart")
                If Not IsDBNull(mrs.Item("nomart")) Then _nomart = mrs.Item("nomart")
                If Not IsDBNull(mrs.Item("codbus")) Then _codbus = mrs.Item("codbus")
                If Not IsDBNull(mrs.Item("fecent")) Then _fecent = mrs.Item("fecent")
                If Not IsDBNull(mrs.Item("coduni")) Then _coduni = mrs.Item("coduni")
                ' The reader value is turned into text in the current culture, so in a
                ' comma-decimal culture 12.5 reads as "12,5". Swapping in '.' gives "12.5", which
                ' Numero accepts when the line is saved again.
                If Not IsDBNull(mrs.Item("cantidad")) Then _cantidad = Replace(mrs.Item("cantidad"), ",", ".")
                If Not IsDBNull(mrs.Item("salcan")) Then _salcan = Replace(mrs.Item("salcan"), ",", ".")
                If Not IsDBNull(mrs.Item("unialt")) Then _unialt = mrs.Item("unialt")
                If Not IsDBNull(mrs.Item("canalt")) Then _canalt = Replace(mrs.Item("canalt"), ",", ".")
                If Not IsDBNull(mrs.Item("preuni")) Then _preuni = Replace(mrs.Item("preuni"), ",", ".")
                If Not IsDBNull(mrs.Item("pretot")) Then _pretot = Replace(mrs.Item("pretot"), ",", ".")
                If Not IsDBNull(mrs.Item("preuniadi")) Then _preuniadi = Replace(mrs.Item("preuniadi"), ",", ".")
                If Not IsDBNull(mrs.Item("pretotadi")) Then _pretotadi = Replace(mrs.Item("pretotadi"), ",", ".")
                If Not IsDBNull(mrs.Item("codbod")) Then _codbod = mrs.Item("codbod")
                If Not IsDBNull(mrs.Item("boddes")) Then _boddes = mrs.Item("boddes")
                If Not IsDBNull(mrs.Item("glolin")) Then _glolin = mrs.Item("glolin")
                _isondatabase = True
                Leer_Detalle = True
            End If
            mrs.Close()
        End If

    End Function

    ''' <summary>
    ''' Calls one of three save procedures with the whole line as positional literals. It returns
    ''' True only when the execution reports success, and an ArgumentException from Numero stops it
    ''' before anything runs.
    ''' </summary>
    Public Function Grabar_Detalle() As Boolean
        Dim strSql As String
        Select Case _Operatoria
            Case "="
                strSql = "sp_Grabar_Detalle_N "
            Case "+"
                strSql = "sp_Grabar_Detalle_A "
            Case Else
                strSql = "sp_Grabar_Detalle_R "
        End Select
        ' The call is positional, so this argument order must match the procedure's parameter
        ' list. Grudoc, numinv, codbod and costo go in as they are, so they must be non-empty or
        ' the call is malformed.
        strSql = strSql & Numero(_Grudoc)
        strSql = strSql & " ," & codigodoc
        strSql = strSql & " ," & Numero(_numinv)
        strSql = strSql & " ,'" & Replace(login_id, "'", "''") & "'"
        ' The user and today's date, in the current culture's short date format, are each sent
        ' twice, at two positions in the parameter list.
        strSql = strSql & " ,'" & Date.Today().ToShortDateString().Trim() & "'"
        strSql = strSql & " ,'" & Replace(login_id, "'", "''") & "'"
        strSql = strSql & " ,'" & Date.Today().ToShortDateString().Trim() & "'"
        strSql = strSql & " ," & Numero(_codbod)
        ' NumeroCero turns an empty value into 0. For example, "" gives ",0" and "-2.5" gives
        ' ",-2.5".
        strSql = strSql & " ," & NumeroCero(_boddes)
        strSql = strSql & " ," & NumeroCero(_numlin)
        strSql = strSql & " ,'" & Replace(_codfam, "'", "''") & "'"
        strSql = strSql & " ,'" & Replace(_codsub, "'", "''") & "'"
        strSql = strSql & " ,'" & Replace(_codart, "'", "''") & "'"
        strSql = strSql & " ,'" & Replace(_nomart, "'", "''") & "'"
        strSql = strSql & " ,'" & Replace(_codbus, "'", "''") & "'"
        ' coduni and unialt are passed as numbers, so they must hold decimal text or be empty.
        strSql = strSql & " ," & NumeroCero(_coduni)
        strSql = strSql & " ," & NumeroCero(_cantidad)
        strSql = strSql & " ," & NumeroCero(_salcan)
        strSql = strSql & " ," & NumeroCero(_unialt)
        strSql = strSql & " ," & NumeroCero(_canalt)
        strSql = strSql & " ," & NumeroCero(_preuni)
        strSql = strSql & " ," & NumeroCero(_pretot)
        ' codbod and boddes are sent a second time here, after their earlier positions. Removing
        ' either copy would shift every later argument.
        strSql = strSql & " ," & NumeroCero(_codbod)
        strSql = strSql & " ," & NumeroCero(_boddes)
        ' Trim gives "" for a Nothing _glolin, as the other text fields concatenate Nothing.
        strSql = strSql & " ,'" & Replace(Trim(_glolin), "'", "''") & "'"
        strSql = strSql & " ," & Numero(_costo)
        strSql = strSql & " ,'" & Replace(_fecent, "'", "''") & "'"
        strSql = strSql & " ,'" & Replace(_fecdoc, "'", "''") & "'"
        strSql = strSql & " ," & NumeroCero(_numlinorden)
        ' On failure the method returns False and _isondatabase keeps its previous value.
        If Not _bd.EjecutarSQL(strSql, False, True) Then Return False
        _isondatabase = True
        Grabar_Detalle = True

    End Function
    ''' <summary>
    ''' Calls one of three delete procedures with the line's keys and tipo_anu. On success it marks
    ''' the line as no longer in the database.
    ''' </summary>
    Public Function Borrar_Detalle() As Boolean
        Borrar_Detalle = False
        Dim strsql As String

        ' Here "+" selects the _R procedure and the default selects _A, the reverse of
        ' Grabar_Detalle's mapping; "=" picks _N in both.
        Select Case _Operatoria
            Case "="
                strsql = "exec sp_Borrar_Documento_N "
            Case "+"
                strsql = "exec sp_Borrar_Documento_R "
            Case Else
                strsql = "exec sp_Borrar_Documento_A "
        End Select
        strsql = strsql & Numero(_Grudoc)
        strsql = strsql & "," & codigodoc
        strsql = strsql & "," & Numero(_numinv)
        ' A literal 0 is written before the code, so "5" becomes ",05" and an empty value becomes
        ' ",0", the same as passing 0.
        strsql = strsql & ",0" & Numero(_codbod)
        strsql = strsql & ",0" & Numero(_boddes)
        ' Nothing concatenates as empty text, so an unset tipo_anu is sent as ''.
        strsql = strsql & ",'" & Replace(_tipo_anu, "'", "''") & "'"
        If Not _bd.EjecutarSQL(strsql, False, True) Then Return False
        Borrar_Detalle = True
        _isondatabase = False
    End Function


End Class
