' Represents one inventory document line and moves it between its fields and the Peldarex_91953000
' database through a BD object built from the constructor's connection string. Callers set key
' fields, then call a read method that copies the first matching row into the fields, or they fill
' every field and call Grabar_Detalle, which writes the line and may adjust a referenced document.
' The codigodoc value in scope when a method runs picks the stored procedure. Statements are built
' as text: numeric fields pass through Numero, and text fields have single quotes doubled.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class ClsDetalle

    ''' <summary>
    ''' Fields are kept as text so they can be spliced straight into SQL; the read methods fill them
    ''' from database columns by implicit conversion.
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
    ''' <summary>
    ''' _pretot is the only numeric field; the save call appends it as is, without Numero or a "0"
    ''' prefix, so an unset value is written as 0.
    ''' </summary>
    Private _pretot As Long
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
    Private _tipo_anu As String

    Private _bd As BD
    ''' <summary>
    ''' _isondatabase becomes True after a row is found or the line is saved, and False after a miss
    ''' or a delete; nothing in this class reads it back.
    ''' </summary>
    Private _isondatabase As Boolean

    ''' <summary>
    ''' The connection string is handed to BD once, and every query and procedure call of this
    ''' instance goes through that BD.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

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
        Set(ByVal Value As String)
            _fecdoc = Value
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
    Public Property pretot() As Long
        Get
            Return _pretot
        End Get
        Set(ByVal Value As Long)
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
    ''' Validates a numeric field before it is spliced into SQL. Nothing or empty gives "".
    ''' Otherwise the trimmed text must parse in the invariant culture with at most a leading sign
    ''' and a decimal point, or a FormatException is thrown. The trimmed text is returned, not a
    ''' reformatted number, so " -12.50 " becomes "-12.50", while "1,000" and "1e3" are rejected.
    ''' Callers that write "0" &amp; Numero(x) turn an empty value into 0 and turn "15" into "015",
    ''' which SQL reads as 15.
    ''' </summary>
    Private Shared Function Numero(ByVal valor As String) As String
        If String.IsNullOrEmpty(valor) Then Return ""
        Dim texto As String = valor.Trim()
        Dim resultado As Decimal
        If Not Decimal.TryParse(texto, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, resultado) Then
            Throw New FormatException("Valor numérico no válido: " & valor)
        End If
        Return texto
    End Function

    ''' <summary>
    ''' Asks sp_invSaldo_Art_Bodega for the stock of search code _codbus in warehouse _codbod, both
    ''' set beforehand, and stores the saltot column of the first returned row. When no row comes
    ''' back, _saltot keeps its old value and the result is False.
    ''' </summary>
    Public Function Busca_Articulo_Bodega() As Boolean

        Dim _SQL As String
        Dim _rs As SqlDataReader

        _SQL = "exec Peldarex_91953000..sp_invSaldo_Art_Bodega "

        _SQL = _SQL & Numero(_codbod)

        ' Doubling single quotes keeps a code such as O'B inside one SQL string literal, sent as
        ' 'O''B'.
        _SQL = _SQL & ", " & "'" & Replace(_codbus, "'", "''") & "'"

        _rs = _bd.obtenerDatos(_SQL)

        If _rs.Read Then

            _saltot = _rs.Item("saltot")
            _isondatabase = True
            Busca_Articulo_Bodega = True

        Else

            _isondatabase = False
            Busca_Articulo_Bodega = False

        End If

        _rs.Close()

    End Function

    ''' <summary>
    ''' Loads the order line this line refers to: a type 6 document whose numinv equals _docref,
    ''' with the same _codbus and with line number _numlinorden. These three must be set before the
    ''' call. On a match the order's values, including its numlin and numlinorden, overwrite the
    ''' current fields.
    ''' </summary>
    Public Function Leer_Articulo_Orden() As Boolean

        Dim _SQL As String
        Dim _rs As SqlDataReader

        _SQL = " SELECT * FROM Peldarex_91953000..invDetalle D "
        _SQL = _SQL & " WHERE D.coddoc = 6"
        _SQL = _SQL & " AND   D.numinv = " & Numero(_docref)
        _SQL = _SQL & " AND   D.codbus = '" & Replace(_codbus, "'", "''") & "'"
        _SQL = _SQL & " AND   D.numlin = " & Numero(_numlinorden)

        _rs = _bd.obtenerDatos(_SQL)

        If _rs.Read Then

            ' A NULL column leaves its field holding whatever it had before, so earlier values can
            ' survive a successful read.
            If Not IsDBNull(_rs.Item("numlin")) Then _numlin = _rs.Item("numlin")
            If Not IsDBNull(_rs.Item("codfam")) Then _codfam = _rs.Item("codfam")
            If Not IsDBNull(_rs.Item("codsub")) Then _codsub = _rs.Item("codsub")
            If Not IsDBNull(_rs.Item("codart")) Then _codart = _rs.Item("codart")
            If Not IsDBNull(_rs.Item("codbus")) Then _codbus = _rs.Item("codbus")
            If Not IsDBNull(_rs.Item("fecent")) Then _fecent = _rs.Item("fecent")
            If Not IsDBNull(_rs.Item("coduni")) Then _coduni = _rs.Item("coduni")
            If Not IsDBNull(_rs.Item("cantidad")) Then _cantidad = _rs.Item("cantidad")
            If Not IsDBNull(_rs.Item("salcan")) Then _salcan = _rs.Item("salcan")
            If Not IsDBNull(_rs.Item("unialt")) Then _unialt = _rs.Item("unialt")
            If Not IsDBNull(_rs.Item("canalt")) Then _canalt = _rs.Item("canalt")
            If Not IsDBNull(_rs.Item("preuni")) Then _preuni = _rs.Item("preuni")
            If Not IsDBNull(_rs.Item("pretot")) Then _pretot = _rs.Item("pretot")
            If Not IsDBNull(_rs.Item("preuniadi")) Then _preuniadi = _rs.Item("preuniadi")
            If Not IsDBNull(_rs.Item("pretotadi")) Then _pretotadi = _rs.Item("pretotadi")
            If Not IsDBNull(_rs.Item("codbod")) Then _codbod = _rs.Item("codbod")
            If Not IsDBNull(_rs.Item("boddes")) Then _boddes = _rs.Item("boddes")
            If Not IsDBNull(_rs.Item("numlinorden")) Then _numlinorden = _rs.Item("numlinorden")
            If Not IsDBNull(_rs.Item("glolin")) Then _glolin = _rs.Item("glolin")

            _isondatabase = True
            Leer_Articulo_Orden = True

        Else

            _isondatabase = False
            Leer_Articulo_Orden = False

        End If

        _rs.Close()

    End Function

    ''' <summary>
    ''' Loads the first row of document _numinv of type codigodoc into the fields. The query has no
    ''' line filter and no ORDER BY, so for a multi-line document the line that gets loaded is not
    ''' fixed. Unlike Leer_Articulo_Orden, it reads fecdoc and leaves numlinorden untouched.
    ''' </summary>
    Public Function Leer_Detalle() As Boolean

        Dim _SQL As String
        Dim _rs As SqlDataReader

        ' Both flags start False, so a skipped query and a missing row report the same result.
        _isondatabase = False
        Leer_Detalle = False

        _SQL = " SELECT * FROM Peldarex_91953000..invDetalle D"
        _SQL = _SQL & " WHERE D.coddoc = " & codigodoc
        _SQL = _SQL & " AND   D.numinv = " & Numero(_numinv)

        ' The query runs only when _numinv has text; in Visual Basic a Nothing string also equals
        ' "", so an unset number skips it too. Numero has already run above, so an invalid number
        ' throws before this check.
        If _numinv <> "" Then

            _rs = _bd.obtenerDatos(_SQL)

            If _rs.Read Then

                If Not IsDBNull(_rs.Item("numlin")) Then _numlin = _rs.Item("numlin")
                If Not IsDBNull(_rs.Item("codfam")) Then _codfam = _rs.Item("codfam")
                If Not IsDBNull(_rs.Item("codsub")) Then _codsub = _rs.Item("codsub")
                If Not IsDBNull(_rs.Item("codart")) Then _codart = _rs.Item("codart")
                If Not IsDBNull(_rs.Item("codbus")) Then _codbus = _rs.Item("codbus")
                If Not IsDBNull(_rs.Item("fecdoc")) Then _fecdoc = _rs.Item("fecdoc")
                If Not IsDBNull(_rs.Item("fecent")) Then _fecent = _rs.Item("fecent")
                If Not IsDBNull(_rs.Item("coduni")) Then _coduni = _rs.Item("coduni")
                If Not IsDBNull(_rs.Item("cantidad")) Then _cantidad = _rs.Item("cantidad")
                If Not IsDBNull(_rs.Item("salcan")) Then _salcan = _rs.Item("salcan")
                If Not IsDBNull(_rs.Item("unialt")) Then _unialt = _rs.Item("unialt")
                If Not IsDBNull(_rs.Item("canalt")) Then _canalt = _rs.Item("canalt")
                If Not IsDBNull(_rs.Item("preuni")) Then _preuni = _rs.Item("preuni")
                If Not IsDBNull(_rs.Item("pretot")) Then _pretot = _rs.Item("pretot")
                If Not IsDBNull(_rs.Item("preuniadi")) Then _preuniadi = _rs.Item("preuniadi")
                If Not IsDBNull(_rs.Item("pretotadi")) Then _pretotadi = _rs.Item("pretotadi")
                If Not IsDBNull(_rs.Item("codbod")) Then _codbod = _rs.Item("codbod")
                If Not IsDBNull(_rs.Item("boddes")) Then _boddes = _rs.Item("boddes")
                If Not IsDBNull(_rs.Item("glolin")) Then _glolin = _rs.Item("glolin")

                _isondatabase = True
                Leer_Detalle = True

            End If

            _rs.Close()

        End If

    End Function

    Public Function Grabar_Detalle() As Boolean

        Dim _SQL As String

        ' Types 6 to 8 save through _N, type 3 through _T, and types 1, 4 and 111 through _A.
        ' Every other type, 2 and 5 included, uses _R.
        Select Case codigodoc
            Case 6 To 8
                _SQL = "exec Peldarex_91953000..sp_invGrabar_Detalle_N "
            Case 3
                _SQL = "exec Peldarex_91953000..sp_invGrabar_Detalle_T "
            Case 1, 4, 111
                _SQL = "exec Peldarex_91953000..sp_invGrabar_Detalle_A "
            Case Else
                _SQL = "exec Peldarex_91953000..sp_invGrabar_Detalle_R "
        End Select

        ' Arguments are positional and must match the chosen procedure's parameter order. The user
        ' and date pair is sent twice, and the date comes from ToShortDateString, so its format
        ' follows the machine's current culture.
        _SQL = _SQL & codigodoc
        _SQL = _SQL & "," & Numero(_numinv)
        _SQL = _SQL & "," & "'" & Replace(login_id, "'", "''") & "'"
        _SQL = _SQL & "," & "'" & Now.ToShortDateString & "'"
        _SQL = _SQL & "," & "'" & Replace(login_id, "'", "''") & "'"
        _SQL = _SQL & "," & "'" & Now.ToShortDateString & "'"
        _SQL = _SQL & "," & Numero(_codbod)
        _SQL = _SQL & "," & "0" & Numero(_boddes)
        _SQL = _SQL & "," & Numero(_numlin)
        _SQL = _SQL & "," & "'" & Replace(_codfam, "'", "''") & "'"
        _SQL = _SQL & "," & "'" & Replace(_codsub, "'", "''") & "'"
        _SQL = _SQL & "," & "'" & Replace(_codart, "'", "''") & "'"
        _SQL = _SQL & "," & "'" & Replace(_nomart, "'", "''") & "'"
        _SQL = _SQL & "," & "'" & Replace(_codbus, "'", "''") & "'"
        _SQL = _SQL & "," & Numero(_coduni)
        _SQL = _SQL & "," & Numero(_cantidad)
        _SQL = _SQL & "," & Numero(_salcan)
        _SQL = _SQL & "," & Numero(_unialt)
        _SQL = _SQL & "," & "0" & Numero(_canalt)
        _SQL = _SQL & "," & Numero(_preuni)
        _SQL = _SQL & "," & _pretot

        ' Only types 6 to 8 send the two additional price values, so _N receives two more
        ' arguments than the other procedures; for type 7 both are sent, and for type 2 they are
        ' left out.
        If codigodoc >= 6 And codigodoc <= 8 Then
            _SQL = _SQL & "," & "0" & Numero(_preuniadi)
            _SQL = _SQL & "," & "0" & Numero(_pretotadi)
        End If

        ' Both warehouse codes are sent a second time here, now always with the "0" prefix, so an
        ' empty boddes becomes 0.
        _SQL = _SQL & "," & "0" & Numero(_codbod)
        _SQL = _SQL & "," & "0" & Numero(_boddes)
        ' glolin is trimmed before saving; a Nothing _glolin is saved as empty text.
        _SQL = _SQL & "," & "'" & Replace(Trim(_glolin), "'", "''") & "'"
        _SQL = _SQL & "," & Numero(_costo)
        _SQL = _SQL & "," & "'" & Replace(_fecent, "'", "''") & "'"
        _SQL = _SQL & "," & "'" & Replace(_fecdoc, "'", "''") & "'"
        _SQL = _SQL & "," & "0" & Numero(_numlinorden)
        If Not _bd.EjecutarSQL(_SQL, False, True) Then Return False

        ' For types 1 and 2 that refer to another document, the saved quantity is applied to that
        ' document's line through sp_invActualiza_Salcan, with type 1 pointing at a type 6
        ' document and type 2 at a type 8 one. An unset _docref is not "0", so the call still runs
        ' with reference 0. Example: type 1 with docref "120", cantidad "5" and numlinorden "3"
        ' sends 6, 0120, the quoted search code, 05, 03.
        If (codigodoc = 1 Or codigodoc = 2) And _docref <> "0" Then
            _SQL = "exec Peldarex_91953000..sp_invActualiza_Salcan "
            _SQL = _SQL + IIf(codigodoc = 1, "6", "8")
            _SQL = _SQL & ", 0" & Numero(_docref)
            _SQL = _SQL & ", '" & Replace(_codbus, "'", "''") & "'"
            _SQL = _SQL & ", 0" & Numero(_cantidad)
            _SQL = _SQL & ", 0" & Numero(_numlinorden)
            If Not _bd.EjecutarSQL(_SQL, False, True) Then Return False
        End If

        ' Returns True only when both procedures succeed; a failed one returns False.
        _isondatabase = True

        Grabar_Detalle = True

    End Function

    ''' <summary>
    ''' Calls a delete procedure with only the document number, both warehouses and _tipo_anu, and
    ''' no line number, so the call names a document rather than a single line. Its type mapping
    ''' differs from Grabar_Detalle: type 1 saves through _A but deletes through _R, while type 2
    ''' saves through _R but deletes through _A.
    ''' </summary>
    Public Function Borrar_Detalle() As Boolean

        Dim _SQL As String
        Borrar_Detalle = False

        Select Case codigodoc
            Case 2, 5 'Devolucion de entrada - Devolucion de salida'
                _SQL = "exec Peldarex_91953000..sp_invBorrar_Documento_A "
            Case 6 To 8
                _SQL = "exec Peldarex_91953000..sp_invBorrar_Documento_N "
            Case 1, 4
                _SQL = "exec Peldarex_91953000..sp_invBorrar_Documento_R "
            Case Else
                _SQL = "exec Peldarex_91953000..sp_invBorrar_Documento_T "
        End Select

        _SQL = _SQL & codigodoc
        _SQL = _SQL & "," & Numero(_numinv)
        _SQL = _SQL & "," & "0" & Numero(_codbod)
        _SQL = _SQL & "," & "0" & Numero(_boddes)
        _SQL = _SQL & "," & "0" & Numero(_tipo_anu)

        ' On failure the method returns False and _isondatabase keeps its earlier value; the flag
        ' is cleared only after a successful delete.
        If Not _bd.EjecutarSQL(_SQL, False, True) Then Return False
        Borrar_Detalle = True
        _isondatabase = False

    End Function

    ''' <summary>
    ''' Sends the document number, line number and unit price to sp_invActualiza_Costo_Entrada; for
    ''' numinv "1500", numlin "2" and preuni "350.75" the call ends in 1500, 2, 350.75.
    ''' </summary>
    Public Function ActualizaEntrada() As Boolean
        Dim _sql As String
        _sql = "exec Peldarex_91953000..sp_invActualiza_Costo_Entrada "

        ' Numero runs inside the Try, so an invalid number makes the method return False instead
        ' of throwing, as does any failure in the call itself.
        Try
            _sql = _sql & Numero(_numinv)
            _sql = _sql & ", " & Numero(_numlin)
            _sql = _sql & ", " & Numero(_preuni)
            Return _bd.EjecutarSQL(_sql, False, True)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Takes the same arguments as ActualizaEntrada, but the procedure lives in the DalraLio
    ''' database.
    ''' </summary>
    Public Function ActualizaLiberaciones() As Boolean
        ' The three arguments come from _numinv, _numlin and _preuni as they stand, so those
        ' fields must already hold the line's values before the call.
        Dim _sql As String
        _sql = "exec DalraLio..sp_Actualiza_Costo_Liberacion "

        Try
            _sql = _sql & Numero(_numinv)
            _sql = _sql & ", " & Numero(_numlin)
            _sql = _sql & ", " & Numero(_preuni)
            Return _bd.EjecutarSQL(_sql, False, True)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs sp_invActualiza_Encabezados with no arguments, so the result does not depend on any
    ''' field of this object. It returns the result of EjecutarSQL, or False if that call throws.
    ''' </summary>
    Public Function ActualizaEncabezados() As Boolean
        Dim _sql As String
        _sql = "exec Peldarex_91953000..sp_invActualiza_Encabezados "

        Try
            Return _bd.EjecutarSQL(_sql, False, True)
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
