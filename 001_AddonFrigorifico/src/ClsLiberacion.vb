''' <summary>
''' Data object for one stock release document. Every value is held as text and sent to stored
''' procedures in the DalraLio database through BD.
''' </summary>
Public Class ClsLiberacion

    Private _numdoc As String
    Private _bodega As String
    Private _fecha_docto As String
    Private _fecha_liberacion As String
    Private _firma_liberacion As String
    Private _fecha_recepcion As String
    Private _firma_recepcion As String
    Private _estado As String
    Private _entrada As String
    Private _impreso As String
    Private _costo As String
    Private _costo_enc As String
    Private _numlin As String
    Private _nota_venta As String
    Private _cantidad_kilos As String
    Private _tipo_unidad_adi As String
    Private _cantidad_adi As String
    Private _cantidad_pro As String
    Private _cantidad_lib As String
    Private _costo_tot_kg As String
    Private _costo_uni_adi As String
    Private _nomart As String
    Private _nomuni As String
    Private _abruni As String
    Private _fecha_ingreso As String
    Private _cotizacion As String
    Private _cliente As String
    Private _digcte As String
    Private _nomcte As String
    Private _nombod As String
    Private _codigo_articulo As String
    Private _orden_compra As String = Nothing
    Private _nument As String
    Private _tipo_eliminacion As String

    Private _bd As BD
    Private _isondatabase As Boolean

    ''' <summary>
    ''' The connection string goes unchanged to the BD constructor, and that one instance serves
    ''' every read and write in the class. No procedure runs here.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Trims the value, doubles each single quote and wraps the result in quotes, so " O'Hara "
    ''' becomes 'O''Hara'. An unset field gives two quotes with nothing between them, because VB's
    ''' Trim and concatenation treat Nothing as an empty string.
    ''' </summary>
    Private Shared Function ValorSql(ByVal valor As String) As String
        Return "'" & Replace(Trim(valor), "'", "''") & "'"
    End Function

    ''' <summary>
    ''' Every property below only stores or returns its field, with no trimming or checking.
    ''' Trimming happens when Leer copies a row in and when a SQL string is built.
    ''' </summary>
    Public Property nument() As String
        Get
            Return _nument
        End Get
        Set(ByVal Value As String)
            _nument = Value
        End Set
    End Property

    Public Property numdoc() As String
        Get
            Return _numdoc
        End Get
        Set(ByVal Value As String)
            _numdoc = Value
        End Set
    End Property

    Public Property nombod() As String
        Get
            Return _nombod
        End Get
        Set(ByVal Value As String)
            _nombod = Value
        End Set
    End Property

    Public Property nomuni() As String
        Get
            Return _nomuni
        End Get
        Set(ByVal Value As String)
            _nomuni = Value
        End Set
    End Property

    Public Property abruni() As String
        Get
            Return _abruni
        End Get
        Set(ByVal Value As String)
            _abruni = Value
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

    Public Property bodega() As String
        Get
            Return _bodega
        End Get
        Set(ByVal Value As String)
            _bodega = Value
        End Set
    End Property

    Public Property cliente() As String
        Get
            Return _cliente
        End Get
        Set(ByVal Value As String)
            _cliente = Value
        End Set
    End Property

    Public Property digcte() As String
        Get
            Return _digcte
        End Get
        Set(ByVal Value As String)
            _digcte = Value
        End Set
    End Property

    Public Property nomcte() As String
        Get
            Return _nomcte
        End Get
        Set(ByVal Value As String)
            _nomcte = Value
        End Set
    End Property

    Public Property cotizacion() As String
        Get
            Return _cotizacion
        End Get
        Set(ByVal Value As String)
            _cotizacion = Value
        End Set
    End Property

    Public Property fecha_docto() As String
        Get
            Return _fecha_docto
        End Get
        Set(ByVal Value As String)
            _fecha_docto = Value
        End Set
    End Property

    Public Property fecha_ingreso() As String
        Get
            Return _fecha_ingreso
        End Get
        Set(ByVal Value As String)
            _fecha_ingreso = Value
        End Set
    End Property

    Public Property fecha_liberacion() As String
        Get
            Return _fecha_liberacion
        End Get
        Set(ByVal Value As String)
            _fecha_liberacion = Value
        End Set
    End Property

    Public Property firma_liberacion() As String
        Get
            Return _firma_liberacion
        End Get
        Set(ByVal Value As String)
            _firma_liberacion = Value
        End Set
    End Property

    Public Property fecha_recepcion() As String
        Get
            Return _fecha_recepcion
        End Get
        Set(ByVal Value As String)
            _fecha_recepcion = Value
        End Set
    End Property

    Public Property firma_recepcion() As String
        Get
            Return _firma_recepcion
        End Get
        Set(ByVal Value As String)
            _firma_recepcion = Value
        End Set
    End Property

    Public Property estado() As String
        Get
            Return _estado
        End Get
        Set(ByVal Value As String)
            _estado = Value
        End Set
    End Property

    Public Property entrada() As String
        Get
            Return _entrada
        End Get
        Set(ByVal Value As String)
            _entrada = Value
        End Set
    End Property

    Public Property impreso() As String
        Get
            Return _impreso
        End Get
        Set(ByVal Value As String)
            _impreso = Value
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

    Public Property costo_enc() As String
        Get
            Return _costo_enc
        End Get
        Set(ByVal Value As String)
            _costo_enc = Value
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

    Public Property codigo_articulo() As String
        Get
            Return _codigo_articulo
        End Get
        Set(ByVal Value As String)
            _codigo_articulo = Value
        End Set
    End Property

    Public Property orden_compra() As String
        Get
            Return _orden_compra
        End Get
        Set(ByVal Value As String)
            _orden_compra = Value
        End Set
    End Property

    Public Property nota_venta() As String
        Get
            Return _nota_venta
        End Get
        Set(ByVal Value As String)
            _nota_venta = Value
        End Set
    End Property

    Public Property cantidad_kilos() As String
        Get
            Return _cantidad_kilos
        End Get
        Set(ByVal Value As String)
            _cantidad_kilos = Value
        End Set
    End Property

    Public Property tipo_unidad_adi() As String
        Get
            Return _tipo_unidad_adi
        End Get
        Set(ByVal Value As String)
            _tipo_unidad_adi = Value
        End Set
    End Property

    Public Property cantidad_adi() As String
        Get
            Return _cantidad_adi
        End Get
        Set(ByVal Value As String)
            _cantidad_adi = Value
        End Set
    End Property

    Public Property cantidad_pro() As String
        Get
            Return _cantidad_pro
        End Get
        Set(ByVal Value As String)
            _cantidad_pro = Value
        End Set
    End Property

    Public Property costo_tot_kg() As String
        Get
            Return _costo_tot_kg
        End Get
        Set(ByVal Value As String)
            _costo_tot_kg = Value
        End Set
    End Property

    Public Property costo_uni_adi() As String
        Get
            Return _costo_uni_adi
        End Get
        Set(ByVal Value As String)
            _costo_uni_adi = Value
        End Set
    End Property

    Public Property tipo_eliminacion() As String
        Get
            Return _tipo_eliminacion
        End Get
        Set(ByVal Value As String)
            _tipo_eliminacion = Value
        End Set
    End Property


    ''' <summary>
    ''' Loads the document whose number is in _numdoc. Set numdoc before calling. Returns True and
    ''' marks the object as stored when the procedure returns at least one row. Returns False and
    ''' clears that mark when it returns none.
    ''' </summary>
    Public Function Leer() As Boolean
        Dim Valor As Boolean
        Dim Sql As String
        Dim Reader As SqlClient.SqlDataReader

        ' The document number is the only argument, so any other fields set on the object have no
        ' effect on which row comes back.
        Sql = "exec DalraLio..sp_Liberacion_Sel " & ValorSql(_numdoc)
        Reader = _bd.obtenerDatos(Sql)
        ' Only the first row is read. Any further rows the procedure returns are ignored.
        If Reader.Read Then
            ' Each column is copied only when it is not DBNull, so a null column leaves the
            ' field's earlier value in place. Each named column must exist in the result set,
            ' because Item throws on an unknown column name.
            If Not IsDBNull(Reader.Item("numlin")) Then
                _numlin = Trim(Reader.Item("numlin"))
            End If
            If Not IsDBNull(Reader.Item("bodega")) Then
                _bodega = Trim(Reader.Item("bodega"))
            End If
            If Not IsDBNull(Reader.Item("nombod")) Then
                _nombod = Trim(Reader.Item("nombod"))
            End If
            If Not IsDBNull(Reader.Item("fecha_docto")) Then
                _fecha_docto = Trim(Reader.Item("fecha_docto"))
            End If
            If Not IsDBNull(Reader.Item("fecha_liberacion")) Then
                _fecha_liberacion = Trim(Reader.Item("fecha_liberacion"))
            End If
            If Not IsDBNull(Reader.Item("fecha_recepcion")) Then
                _fecha_recepcion = Trim(Reader.Item("fecha_recepcion"))
            End If
            If Not IsDBNull(Reader.Item("estado")) Then
                _estado = Trim(Reader.Item("estado"))
            End If
            If Not IsDBNull(Reader.Item("impreso")) Then
                _impreso = Trim(Reader.Item("impreso"))
            End If
            If Not IsDBNull(Reader.Item("codigo_articulo")) Then
                _codigo_articulo = Trim(Reader.Item("codigo_articulo"))
            End If
            If Not IsDBNull(Reader.Item("nomart")) Then
                _nomart = Trim(Reader.Item("nomart"))
            End If
            If Not IsDBNull(Reader.Item("nota_venta")) Then
                _nota_venta = Trim(Reader.Item("nota_venta"))
            End If
            If Not IsDBNull(Reader.Item("cantidad_kilos")) Then
                _cantidad_kilos = Trim(Reader.Item("cantidad_kilos"))
            End If
            If Not IsDBNull(Reader.Item("tipo_unidad_adi")) Then
                _tipo_unidad_adi = Trim(Reader.Item("tipo_unidad_adi"))
            End If
            If Not IsDBNull(Reader.Item("nomuni")) Then
                _nomuni = Trim(Reader.Item("nomuni"))
            End If
            If Not IsDBNull(Reader.Item("abruni")) Then
                _abruni = Trim(Reader.Item("abruni"))
            End If
            If Not IsDBNull(Reader.Item("cantidad_adi")) Then
                _cantidad_adi = Trim(Reader.Item("cantidad_adi"))
            End If
            If Not IsDBNull(Reader.Item("cantidad_pro")) Then
                _cantidad_pro = Trim(Reader.Item("cantidad_pro"))
            End If
            If Not IsDBNull(Reader.Item("cantidad_lib")) Then
                _cantidad_lib = Trim(Reader.Item("cantidad_lib"))
            End If
            If Not IsDBNull(Reader.Item("fecha_ingreso")) Then
                _fecha_ingreso = Trim(Reader.Item("fecha_ingreso"))
            End If
            If Not IsDBNull(Reader.Item("cotizacion")) Then
                _cotizacion = Trim(Reader.Item("cotizacion"))
            End If
            If Not IsDBNull(Reader.Item("orden_compra")) Then
                _orden_compra = Trim(Reader.Item("orden_compra"))
            End If
            If Not IsDBNull(Reader.Item("cliente")) Then
                _cliente = Trim(Reader.Item("cliente"))
            End If
            If Not IsDBNull(Reader.Item("digcte")) Then
                _digcte = Trim(Reader.Item("digcte"))
            End If
            If Not IsDBNull(Reader.Item("nomcte")) Then
                _nomcte = Trim(Reader.Item("nomcte"))
            End If
            If Not IsDBNull(Reader.Item("costo")) Then
                _costo = Trim(Reader.Item("costo"))
            End If
            If Not IsDBNull(Reader.Item("entrada")) Then
                _entrada = Trim(Reader.Item("entrada"))
            End If
            If Not IsDBNull(Reader.Item("costo_enc")) Then
                _costo_enc = Trim(Reader.Item("costo_enc"))
            End If
            If Not IsDBNull(Reader.Item("costo_tot_kg")) Then
                _costo_tot_kg = Trim(Reader.Item("costo_tot_kg"))
            End If
            If Not IsDBNull(Reader.Item("costo_uni_adi")) Then
                _costo_uni_adi = Trim(Reader.Item("costo_uni_adi"))
            End If
            ' firma_liberacion, firma_recepcion, nument and tipo_eliminacion are never assigned
            ' above, so they keep whatever the caller set before the call.
            _isondatabase = True
            Valor = True
        Else
            _isondatabase = False
            Valor = False
        End If
        ' The reader is closed on both branches before returning.
        Reader.Close()
        Return Valor
    End Function

    ''' <summary>
    ''' Returns True when the procedure call succeeds, False when it fails.
    ''' </summary>
    Public Function Grabar_Enc() As Boolean
        ' Writes the document header. Arguments are added in a fixed order that must match the
        ' parameter list of sp_Liberacion_Enc_Graba. Inserting or reordering a line shifts every
        ' later value into the wrong parameter.
        Dim Sql As String

        Sql = "exec DalraLio..sp_Liberacion_Enc_Graba "
        Sql = Sql & ValorSql(_numdoc)
        ' A "0" is put in front of the trimmed warehouse code, so an empty bodega is sent as '0'
        ' and "12" is sent as '012'.
        Sql = Sql & ", " & ValorSql("0" & Trim(_bodega))
        ' The two dates and two signatures are quoted and escaped inline in the same way as
        ' ValorSql.
        Sql = Sql & ", '" & Replace(Trim(_fecha_docto), "'", "''") & "'"
        Sql = Sql & ", '" & Replace(Trim(_fecha_liberacion), "'", "''") & "'"
        Sql = Sql & ", '" & Replace(Trim(_firma_liberacion), "'", "''") & "'"
        Sql = Sql & ", '" & Replace(Trim(_fecha_recepcion), "'", "''") & "'"
        Sql = Sql & ", '" & Replace(Trim(_firma_recepcion), "'", "''") & "'"
        Sql = Sql & ", " & ValorSql(_tipo_unidad_adi)
        Sql = Sql & ", " & ValorSql(_estado)
        Sql = Sql & ", " & ValorSql(_entrada)
        ' The last argument is the login id from MdlVariables, not a field of this object, so that
        ' shared value must be set before saving.
        Sql = Sql & ", '" & Replace(Trim(MdlVariables.login_id), "'", "''") & "'"

        ' When EjecutarSQL reports failure, the method returns False and leaves _isondatabase as
        ' it was. Only success marks the object as stored, which is what lets Borrar_Det and
        ' Borrar_Doc run later.
        If Not _bd.EjecutarSQL(Sql, False, True) Then Return False
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Writes one detail line of the document held in _numdoc. To save several lines, the caller
    ''' changes numlin and the line fields and calls this once per line.
    ''' </summary>
    Public Function Grabar_Det() As Boolean
        Dim Sql As String

        Sql = "exec DalraLio..sp_Liberacion_Det_Graba "
        Sql = Sql & ValorSql(_numdoc)
        ' The line number gets the same "0" prefix as bodega in the header, so an empty numlin is
        ' sent as '0'.
        Sql = Sql & ", " & ValorSql("0" & Trim(_numlin))
        Sql = Sql & ", " & ValorSql(_nota_venta)
        Sql = Sql & ", '" & Replace(Trim(_codigo_articulo), "'", "''") & "'"
        Sql = Sql & ", " & ValorSql(_cantidad_kilos)
        Sql = Sql & ", " & ValorSql(_cantidad_adi)
        Sql = Sql & ", " & ValorSql(_costo)

        If Not _bd.EjecutarSQL(Sql, False, True) Then Return False
        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Records the entry number and reception date against the document. Success marks the object
    ''' as stored, in the same way as the two Grabar methods above.
    ''' </summary>
    Public Function Grabar_Entrada() As Boolean
        Dim Sql As String

        Sql = "exec DalraLio..sp_Graba_EntradaLiberacion "
        Sql = Sql & ValorSql(_numdoc)
        ' The entry number is prefixed with "0", so an unset entrada is sent as '0'.
        Sql = Sql & ", " & ValorSql("0" & Trim(_entrada))
        Sql = Sql & ", '" & Replace(Trim(_fecha_recepcion), "'", "''") & "'"

        If Not _bd.EjecutarSQL(Sql, False, True) Then Return False

        _isondatabase = True
        Return True
    End Function

    ''' <summary>
    ''' Sends the delete in mode 1 with a fixed 0 as the third argument. It runs only after Leer
    ''' found a row or a Grabar call succeeded. Otherwise it returns False without calling the
    ''' database.
    ''' </summary>
    Public Function Borrar_Det() As Boolean
        Dim Sql As String
        Dim Validacion As Boolean

        Validacion = False
        If _isondatabase Then
            Sql = "exec DalraLio..sp_Liberacion_Del " & ValorSql(_numdoc) & ", " & 1 & ", " & 0
            Validacion = _bd.EjecutarSQL(Sql, False, True)
        End If

        ' The flag is cleared whether the delete ran, failed or was skipped. A second call in a
        ' row therefore returns False without executing, until Leer or a Grabar call sets the flag
        ' again.
        _isondatabase = False
        Return Validacion
    End Function

    ''' <summary>
    ''' Sends the delete in mode 2 with tipo_eliminacion as the third argument. It follows the same
    ''' flag rules as Borrar_Det, including clearing the flag whatever the outcome.
    ''' </summary>
    Public Function Borrar_Doc() As Boolean
        Dim Sql As String
        Dim Validacion As Boolean

        Validacion = False
        If _isondatabase Then
            ' The numbers 1 and 2 in these two delete calls are concatenated unquoted, while
            ' tipo_eliminacion goes through ValorSql and is therefore sent quoted.
            Sql = "exec DalraLio..sp_Liberacion_Del " & ValorSql(_numdoc) & ", " & 2 & ", " & ValorSql(_tipo_eliminacion)
            Validacion = _bd.EjecutarSQL(Sql, False, True)
        End If

        _isondatabase = False
        Return Validacion
    End Function

    ''' <summary>
    ''' Calls sp_Marca_Impreso with a leading 3 and the document number, sending 'S' as the mark.
    ''' DesMarcaImpreso makes the same call with an empty mark.
    ''' </summary>
    Public Function MarcaImpreso() As Boolean
        Dim Sql As String

        Sql = "exec DalraLio..sp_Marca_Impreso "
        Sql = Sql & "3"
        Sql = Sql & ", " & ValorSql(_numdoc)
        Sql = Sql & ", '" & "S" & "'"

        ' VB treats Nothing as equal to "", so both an unset and an empty numdoc return False
        ' without a database call. A numdoc of spaces passes this test even though ValorSql trims
        ' it to an empty value.
        If _numdoc <> "" Then
            Return _bd.EjecutarSQL(Sql, False, True)
        Else
            Return False
        End If
    End Function

    Public Function DesMarcaImpreso() As Boolean
        Dim Sql As String

        Sql = "exec DalraLio..sp_Marca_Impreso "
        Sql = Sql & "3"
        Sql = Sql & ", " & ValorSql(_numdoc)
        ' The mark is sent as two quotes with nothing between them, where MarcaImpreso sends 'S'.
        Sql = Sql & ", '" & "" & "'"

        If _numdoc <> "" Then
            Return _bd.EjecutarSQL(Sql, False, True)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Asks sp_Ultimo_Docto, with 2 as its argument, for a document number and puts it in numdoc.
    ''' It changes no other field and does not touch _isondatabase.
    ''' </summary>
    Public Function UltimoDocto() As Boolean
        Dim Sql As String
        Dim Reader As SqlClient.SqlDataReader

        Sql = "exec DalraLio..sp_Ultimo_Docto 2"
        Reader = _bd.obtenerDatos(Sql)
        If Reader.Read Then
            ' Unlike Leer, the value is not trimmed. If the row holds DBNull, the method still
            ' returns True and numdoc keeps its previous value.
            If Not IsDBNull(Reader.Item("numdoc")) Then _numdoc = Reader.Item("numdoc")
            ' The result is returned by assigning to the function name, so the reader is closed
            ' before the method exits on both branches.
            UltimoDocto = True
        Else
            UltimoDocto = False
        End If
        Reader.Close()
    End Function


    ''' <summary>
    ''' Looks up the document in _numdoc through sp_BuscaLiberacionenEntrada. It returns True when
    ''' that procedure yields a row, and only nument can change.
    ''' </summary>
    Public Function BuscaLiberacion() As Boolean
        Dim Sql As String
        Dim Reader As SqlClient.SqlDataReader

        Sql = "exec DalraLio..sp_BuscaLiberacionenEntrada "
        Sql = Sql & ValorSql(_numdoc)
        Reader = _bd.obtenerDatos(Sql)
        If Reader.Read Then
            ' The numinv column is copied into _nument untrimmed. When it is DBNull, nument keeps
            ' its earlier value even though the method returns True.
            If Not IsDBNull(Reader.Item("numinv")) Then _nument = Reader.Item("numinv")
            BuscaLiberacion = True
        Else
            BuscaLiberacion = False
        End If
        ' The reader is closed before the method returns on either branch.
        Reader.Close()
    End Function
End Class
