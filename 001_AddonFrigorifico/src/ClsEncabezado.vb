' Keeps one header row of the addFrigMovAnimalEnc table in memory and moves it to and from SQL
' Server. It reaches the database through a BD object built from the connection string, and the
' row is keyed by correlativo. Callers set correlativo and call Leer to load the row, then change
' properties and call Grabar, which inserts or updates depending on whether the row was found or
' already saved. Other methods update a single column (parteentrada, estado), delete the header
' along with its rows in addFrigMovAnimalDetalle and addFrigDeco, return the highest correlativo,
' or clear document references on detail lines. All SQL is built as text, with values quoted
' through SqlTexto and SqlNumero.
Imports System.Data.SqlClient

Public Class ClsEncabezado

    ''' <summary>
    ''' Only some of these fields reach the database. Leer fills correlativo, destino, rutcte,
    ''' codsuc, codcon, fecdoc, tipoorigen, origen, comuna, ciudad, irecepcion, guiafactura,
    ''' guialibretrans, parteentrada, estado, tiporeferencia, glosa, marcaCliente, corral and the
    ''' four audit fields. The currency, warehouse, payment and total fields, among others, are held
    ''' only through their properties in this class.
    ''' </summary>
    Private _coddoc As String
    Private _correlativo As String
    Private _destino As String
    Private _rutcte As String
    Private _tipoorigen As String
    Private _origen As String
    Private _comuna As String
    Private _irecepcion As String
    Private _guiafactura As String
    Private _guialibretrans As String
    Private _codmon As String
    Private _monpar As String
    Private _codbod As String
    Private _boddes As String
    Private _glosa As String
    Private _fecdoc As String
    Private _codcen As Integer
    Private _ciudad As String
    Private _subtotal As String
    Private _descuentos As String
    Private _recargos As String
    Private _neto As String
    Private _iva As String
    Private _total As String
    Private _cantidad_total As String
    Private _subtotaladi As String
    Private _descuentosadi As String
    Private _recargosadi As String
    Private _netoadi As String
    Private _ivaadi As String
    Private _totaladi As String
    ''' <summary>
    ''' _codpag is a Long, but its property below is typed String, so values pass through Visual
    ''' Basic's implicit string-number conversion.
    ''' </summary>
    Private _codpag As Long
    Private _plapag As Long
    Private _codlis As Long
    Private _tc As String
    Private _tipcom As String
    Private _numcom As String
    Private _feccom As String
    Private _gloser As String
    Private _coment As String
    Private _codsuc As String
    Private _estado As String
    Private _codcon As String
    Private _conpro As String
    Private _exento As String
    ''' <summary>
    ''' The audit fields are filled by Leer only. Grabar writes login_id instead of these, and its
    ''' UPDATE sets fecmod from the server clock.
    ''' </summary>
    Private _loging As String
    Private _fecing As String
    Private _logmod As String
    Private _fecmod As String
    Private _parteentrada As String
    Private _marcaCliente As String
    Private _corral As String
    ''' <summary>
    ''' Each instance has its own BD, created from the constructor's connection string, and every
    ''' query and command in the class goes through it.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Chooses between INSERT and UPDATE in Grabar. Leer clears it and sets it only when the row is
    ''' found, and Grabar sets it after a successful save. GrabarParteEntrada, ActualizaEstado and
    ''' VerificarFacturas set it whatever their result.
    ''' </summary>
    Private _isondatabase As Boolean
    Private _tiporeferencia As String

    ''' <summary>
    ''' Nothing is loaded into the fields here; they stay at their defaults until Leer or the
    ''' property setters fill them.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Property tipoorigen() As String
        Get
            tipoorigen = _tipoorigen
        End Get
        Set(ByVal Value As String)
            _tipoorigen = Value
        End Set
    End Property

    Public Property origen() As String
        Get
            origen = _origen
        End Get
        Set(ByVal Value As String)
            _origen = Value
        End Set
    End Property

    Public Property comuna() As String
        Get
            comuna = _comuna
        End Get
        Set(ByVal Value As String)
            _comuna = Value
        End Set
    End Property

    Public Property irecepcion() As String
        Get
            irecepcion = _irecepcion
        End Get
        Set(ByVal Value As String)
            _irecepcion = Value
        End Set
    End Property

    Public Property guiafactura() As String
        Get
            guiafactura = _guiafactura
        End Get
        Set(ByVal Value As String)
            _guiafactura = Value
        End Set
    End Property

    Public Property guialibretrans() As String
        Get
            guialibretrans = _guialibretrans
        End Get
        Set(ByVal Value As String)
            _guialibretrans = Value
        End Set
    End Property

    Public Property codcen() As Integer
        Get
            codcen = _codcen
        End Get
        Set(ByVal Value As Integer)
            _codcen = Value
        End Set
    End Property

    Public Property ciudad() As String
        Get
            ciudad = _ciudad
        End Get
        Set(ByVal value As String)
            _ciudad = value
        End Set
    End Property

    Public Property tc() As String
        Get
            tc = _tc
        End Get
        Set(ByVal value As String)
            _tc = value
        End Set
    End Property

    Public Property tipcom() As String
        Get
            tipcom = _tipcom
        End Get
        Set(ByVal value As String)
            _tipcom = value
        End Set
    End Property

    Public Property numcom() As String
        Get
            numcom = _numcom
        End Get
        Set(ByVal value As String)
            _numcom = value
        End Set
    End Property

    Public Property feccom() As String
        Get
            feccom = _feccom
        End Get
        Set(ByVal value As String)
            _feccom = value
        End Set
    End Property

    Public Property gloser() As String
        Get
            gloser = _gloser
        End Get
        Set(ByVal value As String)
            _gloser = value
        End Set
    End Property

    Public Property loging() As String
        Get
            loging = _loging
        End Get
        Set(ByVal value As String)
            _loging = value
        End Set
    End Property


    Public Property fecing() As String
        Get
            fecing = _fecing
        End Get
        Set(ByVal value As String)
            _fecing = value
        End Set
    End Property


    Public Property logmod() As String
        Get
            logmod = _logmod
        End Get
        Set(ByVal value As String)
            _logmod = value

        End Set
    End Property

    Public Property fecmod() As String
        Get
            fecmod = _fecmod
        End Get
        Set(ByVal value As String)
            _fecmod = value
        End Set
    End Property

    Public Property fecdoc() As String
        Get
            fecdoc = _fecdoc
        End Get
        Set(ByVal Value As String)
            _fecdoc = Value
        End Set
    End Property

    Public Property destino() As String
        Get
            destino = _destino
        End Get
        Set(ByVal Value As String)
            _destino = Value
        End Set
    End Property

    Public Property tiporeferencia() As String
        Get
            tiporeferencia = _tiporeferencia
        End Get
        Set(ByVal Value As String)
            _tiporeferencia = Value
        End Set
    End Property

    Public Property coddoc() As String
        Get
            coddoc = _coddoc
        End Get
        Set(ByVal Value As String)
            _coddoc = Value
        End Set
    End Property

    Public Property correlativo() As String
        Get
            correlativo = _correlativo
        End Get
        Set(ByVal Value As String)
            _correlativo = Value
        End Set
    End Property

    Public Property rutcte() As String
        Get
            rutcte = _rutcte
        End Get
        Set(ByVal Value As String)
            _rutcte = Value
        End Set
    End Property

    Public Property codmon() As String
        Get
            codmon = _codmon
        End Get
        Set(ByVal value As String)
            _codmon = value
        End Set
    End Property

    Public Property monpar() As String
        Get
            monpar = _monpar
        End Get
        Set(ByVal value As String)
            _monpar = value
        End Set
    End Property

    Public Property subtotal() As String
        Get
            subtotal = _subtotal
        End Get
        Set(ByVal Value As String)
            _subtotal = Value
        End Set
    End Property

    Public Property descuentos() As String
        Get
            descuentos = _descuentos
        End Get
        Set(ByVal Value As String)
            _descuentos = Value
        End Set
    End Property

    Public Property recargos() As String
        Get
            recargos = _recargos
        End Get
        Set(ByVal Value As String)
            _recargos = Value
        End Set
    End Property

    Public Property neto() As String
        Get
            neto = _neto
        End Get
        Set(ByVal Value As String)
            _neto = Value
        End Set
    End Property

    Public Property iva() As String
        Get
            iva = _iva
        End Get
        Set(ByVal Value As String)
            _iva = Value
        End Set
    End Property

    Public Property total() As String
        Get
            total = _total
        End Get
        Set(ByVal Value As String)
            _total = Value
        End Set
    End Property

    Public Property cantidad_total() As String
        Get
            cantidad_total = _cantidad_total
        End Get
        Set(ByVal Value As String)
            _cantidad_total = Value
        End Set
    End Property

    Public Property subtotaladi() As String
        Get
            subtotaladi = _subtotaladi
        End Get
        Set(ByVal Value As String)
            _subtotaladi = Value
        End Set
    End Property

    Public Property descuentosadi() As String
        Get
            descuentosadi = _descuentosadi
        End Get
        Set(ByVal Value As String)
            _descuentosadi = Value
        End Set
    End Property

    Public Property recargosadi() As String
        Get
            recargosadi = _recargosadi
        End Get
        Set(ByVal Value As String)
            _recargosadi = Value
        End Set
    End Property

    Public Property netoadi() As String
        Get
            netoadi = _netoadi
        End Get
        Set(ByVal Value As String)
            _netoadi = Value
        End Set
    End Property

    Public Property ivaadi() As String
        Get
            ivaadi = _ivaadi
        End Get
        Set(ByVal Value As String)
            _ivaadi = Value
        End Set
    End Property

    Public Property totaladi() As String
        Get
            totaladi = _totaladi
        End Get
        Set(ByVal Value As String)
            _totaladi = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed String over the Long field _codpag, so setting "15" stores 15 and reading gives back
    ''' "15". Text that is not a number fails in the implicit conversion.
    ''' </summary>
    Public Property codpag() As String
        Get
            codpag = _codpag
        End Get
        Set(ByVal Value As String)
            _codpag = Value
        End Set
    End Property

    Public Property plapag() As Long
        Get
            plapag = _plapag
        End Get
        Set(ByVal Value As Long)
            _plapag = Value
        End Set
    End Property

    Public Property codlis() As Long
        Get
            codlis = _codlis
        End Get
        Set(ByVal Value As Long)
            _codlis = Value
        End Set
    End Property

    Public Property codbod() As String
        Get
            codbod = _codbod
        End Get
        Set(ByVal Value As String)
            _codbod = Value
        End Set
    End Property

    Public Property boddes() As String
        Get
            boddes = _boddes
        End Get
        Set(ByVal Value As String)
            _boddes = Value
        End Set
    End Property

    Public Property glosa() As String
        Get
            glosa = _glosa
        End Get
        Set(ByVal Value As String)
            _glosa = Value
        End Set
    End Property

    Public Property coment() As String
        Get
            coment = _coment
        End Get
        Set(ByVal Value As String)
            _coment = Value
        End Set
    End Property

    Public Property codsuc() As String
        Get
            codsuc = _codsuc
        End Get
        Set(ByVal Value As String)
            _codsuc = Value
        End Set
    End Property

    Public Property codcon() As String
        Get
            codcon = _codcon
        End Get
        Set(ByVal Value As String)
            _codcon = Value
        End Set
    End Property

    Public Property conpro() As String
        Get
            conpro = _conpro
        End Get
        Set(ByVal Value As String)
            _conpro = Value
        End Set
    End Property

    Public Property exento() As String
        Get
            exento = _exento
        End Get
        Set(ByVal Value As String)
            _exento = Value
        End Set
    End Property


    Public Property estado() As String
        Get
            estado = _estado
        End Get
        Set(ByVal Value As String)
            _estado = Value
        End Set
    End Property

    Public Property parteentrada() As String
        Get
            parteentrada = _parteentrada
        End Get
        Set(ByVal Value As String)
            _parteentrada = Value
        End Set
    End Property


    Public Property MarcaCliente() As String
        Get
            MarcaCliente = _marcaCliente
        End Get
        Set(ByVal value As String)
            _marcaCliente = value
        End Set
    End Property
    Public Property Corral() As String
        Get
            Corral = _corral
        End Get
        Set(ByVal value As String)
            _corral = value
        End Set
    End Property

    ''' <summary>
    ''' Prepares a value for placing between single quotes in SQL text. Appending an empty string
    ''' turns Nothing into "", and each quote is doubled, so ab'c becomes ab''c.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor & "", "'", "''")
    End Function

    ''' <summary>
    ''' Numeric columns are also sent as quoted text and converted by SQL Server: SqlNumero("12")
    ''' gives '12', and SqlNumero(Nothing) gives ''.
    ''' </summary>
    Private Function SqlNumero(ByVal valor As String) As String
        Return "'" & SqlTexto(valor) & "'"
    End Function

    ''' <summary>
    ''' Loads the header whose correlativo equals _correlativo. Returns True and marks the object as
    ''' stored when a row is found. Returns False, with _isondatabase left False, when correlativo
    ''' is empty or no row matches, so a following Grabar inserts.
    ''' </summary>
    Public Function Leer() As Boolean
        _isondatabase = False
        Dim result As Boolean = False
        Dim reader As SqlDataReader
        Dim strSqlSt As String

        strSqlSt = " SELECT * FROM addFrigMovAnimalEnc"
        ' The statement is built before the empty check, but it is sent only when a correlativo is
        ' set.
        strSqlSt = strSqlSt & " WHERE correlativo=" & SqlNumero(_correlativo)

        If _correlativo <> "" Then

            reader = _bd.obtenerDatos(strSqlSt)
            ' Only the first row is read. Each column is copied only when it is not NULL, so a
            ' NULL column keeps whatever the field already held, including a value the caller set
            ' before Leer.
            If reader.Read Then
                If IsDBNull(reader.Item("correlativo")) = False Then _correlativo = reader.Item("correlativo")
                If IsDBNull(reader.Item("destino")) = False Then _destino = reader.Item("destino")
                If IsDBNull(reader.Item("rut")) = False Then _rutcte = reader.Item("rut")
                If IsDBNull(reader.Item("sucursal")) = False Then _codsuc = reader.Item("sucursal")
                If IsDBNull(reader.Item("contacto")) = False Then _codcon = reader.Item("contacto")
                If IsDBNull(reader.Item("fechaingreso")) = False Then _fecdoc = reader.Item("fechaingreso")
                If IsDBNull(reader.Item("tipoorigen")) = False Then _tipoorigen = reader.Item("tipoorigen")
                If IsDBNull(reader.Item("origen")) = False Then _origen = reader.Item("origen")
                If IsDBNull(reader.Item("comuna")) = False Then _comuna = reader.Item("comuna")
                If IsDBNull(reader.Item("ciudad")) = False Then _ciudad = reader.Item("ciudad")
                If IsDBNull(reader.Item("irecepcion")) = False Then _irecepcion = reader.Item("irecepcion")
                If IsDBNull(reader.Item("guiafactura")) = False Then _guiafactura = reader.Item("guiafactura")
                If IsDBNull(reader.Item("guialibretrans")) = False Then _guialibretrans = reader.Item("guialibretrans")
                If IsDBNull(reader.Item("parteentrada")) = False Then _parteentrada = reader.Item("parteentrada")
                If IsDBNull(reader.Item("estado")) = False Then _estado = reader.Item("estado")
                If IsDBNull(reader.Item("tiporeferencia")) = False Then _tiporeferencia = reader.Item("tiporeferencia")
                If IsDBNull(reader.Item("observaciones")) = False Then _glosa = reader.Item("observaciones")
                If IsDBNull(reader.Item("marca")) = False Then _marcaCliente = reader.Item("marca")
                If IsDBNull(reader.Item("corral")) = False Then _corral = reader.Item("corral")
                If IsDBNull(reader.Item("loging")) = False Then _loging = reader.Item("loging")
                If IsDBNull(reader.Item("fecing")) = False Then _fecing = reader.Item("fecing")
                If IsDBNull(reader.Item("logmod")) = False Then _logmod = reader.Item("logmod")
                If IsDBNull(reader.Item("fecmod")) = False Then _fecmod = reader.Item("fecmod")
                _isondatabase = True
                result = True
            End If
            ' The reader is closed on both the found and not-found paths before the result is
            ' returned.
            reader.Close()
        End If
        Return result
    End Function


    ''' <summary>
    ''' Writes the header, with an INSERT when _isondatabase is False and otherwise an UPDATE of the
    ''' row with the same correlativo. The outcome is whatever BD.EjecutarSQL returns.
    ''' </summary>
    Public Function Grabar(Optional ByVal bodori As Integer = 0, Optional ByVal desori As Integer = 0) As Boolean
        Dim strSqlSt As String = ""
        Dim result As Boolean
        If _isondatabase = False Then
            ' The INSERT lists only these columns, so fecing, fecmod, estado and parteentrada get
            ' no values from this statement.
            strSqlSt += " INSERT INTO [dbo].[addFrigMovAnimalEnc]"
            strSqlSt += "([correlativo]"
            strSqlSt += " ,[destino]"
            strSqlSt += " ,[rut]"
            strSqlSt += " ,[sucursal]"
            strSqlSt += " ,[contacto]"
            strSqlSt += " ,[fechaingreso]"
            strSqlSt += " ,[tipoorigen]"
            strSqlSt += " ,[origen]"
            strSqlSt += " ,[comuna]"
            strSqlSt += " ,[ciudad]"
            strSqlSt += " ,[irecepcion]"
            strSqlSt += " ,[guiafactura]"
            strSqlSt += " ,[guialibretrans]"
            strSqlSt += " ,[tiporeferencia]"
            strSqlSt += " ,[observaciones]"
            strSqlSt += " ,[marca]"
            strSqlSt += " ,[corral]"
            strSqlSt += " ,[loging]"
            strSqlSt += " ,[logmod]"
            strSqlSt += " )VALUES("
            ' correlativo, rut and tiporeferencia get no "0" prefix and are written exactly as
            ' held.
            strSqlSt += " " & SqlNumero(_correlativo)
            ' Prefixing "0" turns an empty or Nothing code into '0' and keeps a number's value.
            ' For example, destino "7" becomes '07', which converts to 7 in a numeric column.
            strSqlSt += "," & SqlNumero("0" & _destino)
            strSqlSt += "," & SqlNumero(_rutcte)
            strSqlSt += "," & SqlNumero("0" & _codsuc)
            strSqlSt += "," & SqlNumero("0" & _codcon)
            ' fechaingreso is sent as quoted text exactly as it stands in _fecdoc; this class does
            ' no date conversion.
            strSqlSt += ",'" & SqlTexto(_fecdoc) & "'"
            strSqlSt += "," & SqlNumero("0" & _tipoorigen)
            strSqlSt += "," & SqlNumero("0" & _origen)
            strSqlSt += "," & SqlNumero("0" & _comuna)
            strSqlSt += ",'" & SqlTexto(_ciudad) & "'"
            strSqlSt += ",'" & SqlTexto(_irecepcion) & "'"
            strSqlSt += ",'" & SqlTexto(_guiafactura) & "'"
            strSqlSt += ",'" & SqlTexto(_guialibretrans) & "'"
            strSqlSt += "," & SqlNumero(_tiporeferencia)
            strSqlSt += ",'" & SqlTexto(_glosa) & "'"
            strSqlSt += ",'" & SqlTexto(_marcaCliente) & "'"
            strSqlSt += ",'" & SqlTexto(_corral) & "'"
            ' Both creator and last modifier are set to login_id, a value declared outside this
            ' class, not to the loging and logmod properties.
            strSqlSt += ",'" & SqlTexto(login_id) & "'"
            strSqlSt += ",'" & SqlTexto(login_id) & "'"
            strSqlSt += ")"
        Else
            ' The UPDATE writes the same columns except correlativo and loging, so the creator
            ' recorded at insert is kept. Unlike in the INSERT, the numeric codes here get no "0"
            ' prefix.
            strSqlSt += "  UPDATE [dbo].[addFrigMovAnimalEnc]"
            strSqlSt += "  SET [destino] = " & SqlNumero(_destino)
            strSqlSt += "  ,[rut] = " & SqlNumero(_rutcte)
            strSqlSt += "  ,[sucursal] = " & SqlNumero(_codsuc)
            strSqlSt += "  ,[contacto] = " & SqlNumero(_codcon)
            strSqlSt += "  ,[fechaingreso] = '" & SqlTexto(_fecdoc) & "'"
            strSqlSt += "  ,[tipoorigen] = " & SqlNumero(_tipoorigen)
            strSqlSt += "  ,[origen] = " & SqlNumero(_origen)
            strSqlSt += "  ,[comuna] = " & SqlNumero(_comuna)
            strSqlSt += "  ,[ciudad] = '" & SqlTexto(_ciudad) & "'"
            strSqlSt += "  ,[irecepcion] = '" & SqlTexto(_irecepcion) & "'"
            strSqlSt += "  ,[guiafactura] = '" & SqlTexto(_guiafactura) & "'"
            strSqlSt += "  ,[guialibretrans] ='" & SqlTexto(_guialibretrans) & "'"
            strSqlSt += "  ,[tiporeferencia] ='" & SqlTexto(_tiporeferencia) & "'"
            strSqlSt += "  ,[observaciones] ='" & SqlTexto(_glosa) & "'"
            strSqlSt += "  ,[marca] = '" & SqlTexto(_marcaCliente) & "'"
            strSqlSt += "  ,[corral] = '" & SqlTexto(_corral) & "'"
            strSqlSt += "  ,[logmod] = '" & SqlTexto(login_id) & "'"
            ' fecmod takes the server's current time, not the value of the fecmod property.
            strSqlSt += "  ,[fecmod] = GETDATE()"
            ' If no row has this correlativo, the UPDATE affects no rows.
            strSqlSt += "   WHERE correlativo=" & SqlNumero(_correlativo)
        End If
        result = _bd.EjecutarSQL(strSqlSt, False, True)
        ' After a successful save the object counts as stored, so a second Grabar on the same
        ' object runs an UPDATE.
        If result Then _isondatabase = True
        Return result
    End Function
    ''' <summary>
    ''' Sets only the parteentrada column of this header, leaving every other column and field as it
    ''' is.
    ''' </summary>
    Public Function GrabarParteEntrada(ByVal pe As Long) As Boolean
        Dim strSqlSt As String = ""
        Dim result As Boolean
        strSqlSt += "  UPDATE [dbo].[addFrigMovAnimalEnc]"
        ' pe is appended as a bare number after a 0. So pe = 15 gives SET parteentrada = 015,
        ' which is 15, and pe = -3 gives 0-3, which SQL evaluates to -3.
        strSqlSt += "  SET parteentrada = 0" & pe
        strSqlSt += "   WHERE correlativo=" & SqlNumero(_correlativo)
        result = _bd.EjecutarSQL(strSqlSt, False, True)
        ' The object counts as stored after this call whatever the command returned.
        _isondatabase = True
        Return result
    End Function
    ''' <summary>
    ''' Deletes the header, then the rows linked to the same correlativo in addFrigMovAnimalDetalle
    ''' and addFrigDeco. Each DELETE runs whatever the earlier ones returned, and True comes back
    ''' only when all three returned True. _isondatabase is left as it was.
    ''' </summary>
    Public Function Borrar() As Boolean
        Dim strSqlSt As String = "DELETE FROM [dbo].[addFrigMovAnimalEnc] WHERE correlativo= " & SqlNumero(_correlativo)
        Dim Result1 As Boolean = _bd.EjecutarSQL(strSqlSt, False, True)
        ' The detail tables link to the header through idcorrelativo, which holds the header's
        ' correlativo.
        strSqlSt = "DELETE FROM [dbo].[addFrigMovAnimalDetalle] WHERE idcorrelativo= " & SqlNumero(_correlativo)
        Dim Result2 As Boolean = _bd.EjecutarSQL(strSqlSt, False, True)
        strSqlSt = "DELETE FROM [dbo].[addFrigDeco] WHERE idcorrelativo= " & SqlNumero(_correlativo)
        Dim Result3 As Boolean = _bd.EjecutarSQL(strSqlSt, False, True)
        Return Result1 And Result2 And Result3
    End Function
    ''' <summary>
    ''' Returns the highest correlativo in the table, converted implicitly to Integer. An empty
    ''' table gives 0, because MAX returns NULL then and the NULL check keeps the initial value.
    ''' </summary>
    Public Function UltimoDocto() As Integer
        Dim Ultimo As Integer = 0
        Dim datos As SqlDataReader
        Dim strsql As String = "SELECT max([correlativo]) as correlativo FROM [addFrigMovAnimalEnc]"
        datos = _bd.obtenerDatos(strsql)
        If datos.Read Then
            If IsDBNull(datos.Item("correlativo")) = False Then Ultimo = datos.Item("correlativo")
        End If
        datos.Close()
        Return Ultimo
    End Function

    ''' <summary>
    ''' Sets only the estado column, using the same "0" prefix as GrabarParteEntrada, so estado = 2
    ''' gives SET estado = 02.
    ''' </summary>
    Public Function ActualizaEstado(ByVal estado As Integer) As Boolean
        Dim strSqlSt As String = ""
        Dim result As Boolean
        strSqlSt += "  UPDATE [dbo].[addFrigMovAnimalEnc]"
        strSqlSt += "  SET estado = 0" & estado
        strSqlSt += "   WHERE correlativo=" & SqlNumero(_correlativo)
        result = _bd.EjecutarSQL(strSqlSt, False, True)
        _isondatabase = True
        ' Calls CerrarBD on this instance's BD after the command, which Grabar, GrabarParteEntrada
        ' and Borrar do not do.
        _bd.CerrarBD()
        Return result
    End Function

    ''' <summary>
    ''' Resets to 0 the left-hand document type and number of this movement's detail lines when that
    ''' pair has no matching codsii and numinv row in venEncabezado. Returns the command's result.
    ''' </summary>
    Public Function VerificarFacturas(ByRef izq As Integer, ByVal der As Integer, ByVal com As Integer, ByVal san As Integer) As Boolean
        Dim strSqlSt As String = ""
        Dim result As Boolean
        strSqlSt += "  UPDATE addFrigMovAnimalDetalle SET [tipodocizquierdo]= 0,[docizquierdo]=0"
        ' The subquery is correlated per detail line. A line with tipodocizquierdo 33 and
        ' docizquierdo 100 keeps them if venEncabezado has a row with codsii 33 and numinv 100;
        ' otherwise both become 0.
        strSqlSt += "  WHERE NOT EXISTS (SELECT codsii,numinv FROM venEncabezado WHERE codsii=tipodocizquierdo AND numinv=docizquierdo)"
        ' Only this movement's detail lines, keyed by idcorrelativo as in Borrar.
        strSqlSt += "  AND idcorrelativo=" & SqlNumero(_correlativo)
        result = _bd.EjecutarSQL(strSqlSt, False, True)
        ' As in ActualizaEstado, the object is marked as stored and the BD connection is closed
        ' whatever the result.
        _isondatabase = True
        _bd.CerrarBD()
        Return result
    End Function

End Class
