Imports System.Data.SqlClient
Imports System.Globalization
''' <summary>
''' Holds one settings record for the plant. Every value is kept as a String, exactly as Leer
''' converted it from the reader. Grabar writes each value back as SQL literal text. No field is
''' parsed or range-checked in this class.
''' </summary>
Public Class ParametrosPed

    ''' <summary>
    ''' The period, counter and flag fields from here down to _version are all read by Leer. All of
    ''' them except _version are written by Grabar, and they are written without the comma-to-dot
    ''' swap that the rate and cost fields get.
    ''' </summary>
    Private _mes As String
    ''' <summary>
    ''' _año is declared after _mes but copied first by Leer. Grabar writes it as the second
    ''' assignment, right after mes, with a literal "0" in front, so whole-number text such as "5"
    ''' goes out as 05 and keeps its value.
    ''' </summary>
    Private _año As String
    ''' <summary>
    ''' _valida_oc holds whatever text Leer produced from its column. Grabar puts "0" directly in
    ''' front of NumeroSql's result, so this field needs plain numeric text or nothing at save time.
    ''' An empty value is written as 0.
    ''' </summary>
    Private _valida_oc As String
    ''' <summary>
    ''' _coninventario is read only when its column is not NULL, and only Grabar writes it, never
    ''' GrabarFolio. A value of "1" is sent as 01 and "" is sent as 0.
    ''' </summary>
    Private _coninventario As String
    ''' <summary>
    ''' _corre_notapedido reaches the table only through the full Grabar. If a caller changes it and
    ''' then calls only GrabarFolio, the new value stays in memory and is not saved.
    ''' </summary>
    Private _corre_notapedido As String
    ''' <summary>
    ''' _corre_cotizacion is saved only by Grabar, behind the "0" prefix. Numeric text such as "340"
    ''' becomes 0340, which SQL Server reads as 340.
    ''' </summary>
    Private _corre_cotizacion As String
    ''' <summary>
    ''' _corre_liberacion is the one field with two write paths. GrabarFolio sends it with nothing
    ''' in front, so "" leaves the statement ending at "=". Grabar sends it after "0", so "" becomes
    ''' 0 there.
    ''' </summary>
    Private _corre_liberacion As String
    ''' <summary>
    ''' _modifica_fecha is read when non-null and written by Grabar after a "0". Text that NumeroSql
    ''' cannot parse as a number comes back quoted, with the "0" right before the opening quote, so
    ''' Grabar needs numeric text here to produce a usable statement.
    ''' </summary>
    Private _modifica_fecha As String
    ''' <summary>
    ''' _anulacion is handled like the other early fields. An unset or empty value is written as 0
    ''' instead of leaving the assignment empty, because the prefix alone is a valid literal.
    ''' </summary>
    Private _anulacion As String
    ''' <summary>
    ''' _valida_cotizacion comes immediately before interes_cotizacion in Grabar's SET list.
    ''' interes_cotizacion is dereferenced with ToString while the text is being built, so a Nothing
    ''' there stops Grabar before this column or any other is sent.
    ''' </summary>
    Private _valida_cotizacion As String
    ''' <summary>
    ''' _interes_cotizacion is declared among the early fields but partly handled like the later
    ''' ones. Grabar calls ToString on it and swaps commas for dots, so it must be set before Grabar
    ''' runs. It still gets the "0" prefix, so "2,5" leaves as 02.5, worth 2.5.
    ''' </summary>
    Private _interes_cotizacion As String
    ''' <summary>
    ''' Leer loads _version, but neither GrabarFolio nor Grabar includes it in its UPDATE. A value
    ''' set through the property therefore stays in memory only.
    ''' </summary>
    Private _version As String
    ''' <summary>
    ''' From _cierre_map on, Grabar calls ToString on each field. Each one must hold a value, not
    ''' Nothing, before Grabar runs. A fresh instance only gets these values from a Leer call that
    ''' finds non-null columns.
    ''' </summary>
    Private _cierre_map As String
    ''' <summary>
    ''' _materiales_insumos is sent after the comma swap with no prefix, like cierre_map. A value of
    ''' "" leaves "materiales_insumos = ," in the SET list, and SQL Server rejects the whole
    ''' statement.
    ''' </summary>
    Private _materiales_insumos As String
    ''' <summary>
    ''' _cliche is copied by Leer only when its column is non-null. If the column is NULL on a fresh
    ''' instance, the field stays Nothing, and the next Grabar throws NullReferenceException at its
    ''' ToString call.
    ''' </summary>
    Private _cliche As String
    ''' <summary>
    ''' _conos is the last of the four single fields before the rate groups. Grabar writes its
    ''' column name without the tab that its neighbours carry, which makes no difference to the
    ''' statement.
    ''' </summary>
    Private _conos As String
    ''' <summary>
    ''' Ink rates (tintap, tintad) and solvent rates (solventep, solvented) come in five variants,
    ''' with the suffixes _map, _selderix, _hdb, _film and _fea. The same five suffixes repeat for
    ''' the stage costs and for the tf/tm tables below.
    ''' </summary>
    Private _tintap_map As String
    ''' <summary>
    ''' Every rate field goes through the same chain in Grabar: ToString, comma-to-dot swap, then
    ''' NumeroSql. A value read as "0,8" under a comma culture is therefore sent as 0.8, and "0.8"
    ''' under a dot culture is sent unchanged.
    ''' </summary>
    Private _tintap_selderix As String
    Private _tintap_hdb As String
    Private _tintap_film As String
    Private _tintap_fea As String
    ''' <summary>
    ''' _solventep_map starts the second rate group of five. The five suffix fields of a group are
    ''' read, stored and written independently. Nothing in the class checks that they agree with one
    ''' another.
    ''' </summary>
    Private _solventep_map As String
    Private _solventep_selderix As String
    Private _solventep_hdb As String
    Private _solventep_film As String
    Private _solventep_fea As String
    ''' <summary>
    ''' _tintad_map starts the third rate group. Grabar writes the tintad group after both the
    ''' tintap and solventep groups, matching this declaration order.
    ''' </summary>
    Private _tintad_map As String
    Private _tintad_selderix As String
    Private _tintad_hdb As String
    Private _tintad_film As String
    Private _tintad_fea As String
    ''' <summary>
    ''' _solvented_map starts the fourth and last rate group. After _solvented_fea, Leer and Grabar
    ''' both move straight on to the stage costs.
    ''' </summary>
    Private _solvented_map As String
    Private _solvented_selderix As String
    Private _solvented_hdb As String
    Private _solvented_film As String
    Private _solvented_fea As String
    ''' <summary>
    ''' Stage costs for extrusion, impresion, sellado and corte, one field per product-line suffix.
    ''' </summary>
    Private _extrusion_map As String
    ''' <summary>
    ''' Stage costs hold the text Leer converted from each column. A decimal 12.5 becomes "12,5"
    ''' under a comma culture and "12.5" under a dot culture, and Grabar sends both as 12.5.
    ''' </summary>
    Private _extrusion_selderix As String
    Private _extrusion_hdb As String
    Private _extrusion_film As String
    Private _extrusion_fea As String
    ''' <summary>
    ''' _impresion_map starts the second stage group. Like every field from cierre_map on, it has no
    ''' default at save time, so it needs a non-empty value when Grabar runs.
    ''' </summary>
    Private _impresion_map As String
    Private _impresion_selderix As String
    Private _impresion_hdb As String
    Private _impresion_film As String
    Private _impresion_fea As String
    ''' <summary>
    ''' _sellado_map starts the third stage group. Leer and Grabar both handle it right after the
    ''' impresion group.
    ''' </summary>
    Private _sellado_map As String
    Private _sellado_selderix As String
    Private _sellado_hdb As String
    Private _sellado_film As String
    Private _sellado_fea As String
    ''' <summary>
    ''' _corte_map starts the last stage group. The tf/tm fields follow it in Leer, in Grabar and in
    ''' this declaration list.
    ''' </summary>
    Private _corte_map As String
    Private _corte_selderix As String
    Private _corte_hdb As String
    Private _corte_film As String
    Private _corte_fea As String
    ''' <summary>
    ''' There are fifteen tf/tm pairs per suffix, numbered 01 to 15. The fields, properties, Leer
    ''' and Grabar all list them pair by pair in the same order, tf before tm. A new pair must be
    ''' added in all four places, or it is neither loaded nor saved.
    ''' </summary>
    Private _tf01_map As String
    ''' <summary>
    ''' Each tm field sits directly after its tf partner. In code the two are independent values:
    ''' the class neither pairs nor compares them, and either one can be Nothing on its own.
    ''' </summary>
    Private _tm01_map As String
    Private _tf02_map As String
    Private _tm02_map As String
    Private _tf03_map As String
    Private _tm03_map As String
    Private _tf04_map As String
    Private _tm04_map As String
    Private _tf05_map As String
    Private _tm05_map As String
    Private _tf06_map As String
    Private _tm06_map As String
    Private _tf07_map As String
    Private _tm07_map As String
    Private _tf08_map As String
    Private _tm08_map As String
    Private _tf09_map As String
    Private _tm09_map As String
    Private _tf10_map As String
    Private _tm10_map As String
    Private _tf11_map As String
    Private _tm11_map As String
    Private _tf12_map As String
    Private _tm12_map As String
    Private _tf13_map As String
    Private _tm13_map As String
    Private _tf14_map As String
    Private _tm14_map As String
    Private _tf15_map As String
    Private _tm15_map As String
    ''' <summary>
    ''' The selderix block of thirty fields starts here, after all thirty _map fields, and Grabar
    ''' keeps the same order.
    ''' </summary>
    Private _tf01_selderix As String
    Private _tm01_selderix As String
    Private _tf02_selderix As String
    Private _tm02_selderix As String
    Private _tf03_selderix As String
    Private _tm03_selderix As String
    Private _tf04_selderix As String
    Private _tm04_selderix As String
    Private _tf05_selderix As String
    Private _tm05_selderix As String
    Private _tf06_selderix As String
    Private _tm06_selderix As String
    Private _tf07_selderix As String
    Private _tm07_selderix As String
    Private _tf08_selderix As String
    Private _tm08_selderix As String
    Private _tf09_selderix As String
    Private _tm09_selderix As String
    Private _tf10_selderix As String
    Private _tm10_selderix As String
    Private _tf11_selderix As String
    Private _tm11_selderix As String
    Private _tf12_selderix As String
    Private _tm12_selderix As String
    Private _tf13_selderix As String
    Private _tm13_selderix As String
    Private _tf14_selderix As String
    Private _tm14_selderix As String
    Private _tf15_selderix As String
    Private _tm15_selderix As String
    ''' <summary>
    ''' _tf01_hdb starts the hdb block, the third of the five tf/tm blocks.
    ''' </summary>
    Private _tf01_hdb As String
    Private _tm01_hdb As String
    Private _tf02_hdb As String
    Private _tm02_hdb As String
    Private _tf03_hdb As String
    Private _tm03_hdb As String
    Private _tf04_hdb As String
    Private _tm04_hdb As String
    Private _tf05_hdb As String
    Private _tm05_hdb As String
    Private _tf06_hdb As String
    Private _tm06_hdb As String
    Private _tf07_hdb As String
    Private _tm07_hdb As String
    Private _tf08_hdb As String
    Private _tm08_hdb As String
    Private _tf09_hdb As String
    Private _tm09_hdb As String
    Private _tf10_hdb As String
    Private _tm10_hdb As String
    Private _tf11_hdb As String
    Private _tm11_hdb As String
    Private _tf12_hdb As String
    Private _tm12_hdb As String
    Private _tf13_hdb As String
    Private _tm13_hdb As String
    Private _tf14_hdb As String
    Private _tm14_hdb As String
    Private _tf15_hdb As String
    Private _tm15_hdb As String
    ''' <summary>
    ''' _tf01_film starts the film block, the fourth of the five tf/tm blocks.
    ''' </summary>
    Private _tf01_film As String
    Private _tm01_film As String
    Private _tf02_film As String
    Private _tm02_film As String
    Private _tf03_film As String
    Private _tm03_film As String
    Private _tf04_film As String
    Private _tm04_film As String
    Private _tf05_film As String
    Private _tm05_film As String
    Private _tf06_film As String
    Private _tm06_film As String
    Private _tf07_film As String
    Private _tm07_film As String
    Private _tf08_film As String
    Private _tm08_film As String
    Private _tf09_film As String
    Private _tm09_film As String
    Private _tf10_film As String
    Private _tm10_film As String
    Private _tf11_film As String
    Private _tm11_film As String
    Private _tf12_film As String
    Private _tm12_film As String
    Private _tf13_film As String
    Private _tm13_film As String
    Private _tf14_film As String
    Private _tm14_film As String
    Private _tf15_film As String
    Private _tm15_film As String
    ''' <summary>
    ''' _tf01_fea starts the fea block, the last of the five tf/tm blocks and the last group of
    ''' fields in the class.
    ''' </summary>
    Private _tf01_fea As String
    Private _tm01_fea As String
    Private _tf02_fea As String
    Private _tm02_fea As String
    Private _tf03_fea As String
    Private _tm03_fea As String
    Private _tf04_fea As String
    Private _tm04_fea As String
    Private _tf05_fea As String
    Private _tm05_fea As String
    Private _tf06_fea As String
    Private _tm06_fea As String
    Private _tf07_fea As String
    Private _tm07_fea As String
    Private _tf08_fea As String
    Private _tm08_fea As String
    Private _tf09_fea As String
    Private _tm09_fea As String
    Private _tf10_fea As String
    Private _tm10_fea As String
    Private _tf11_fea As String
    Private _tm11_fea As String
    Private _tf12_fea As String
    Private _tm12_fea As String
    Private _tf13_fea As String
    Private _tm13_fea As String
    Private _tf14_fea As String
    Private _tm14_fea As String
    Private _tf15_fea As String
    ''' <summary>
    ''' _tm15_fea is the last field of the record. Its column is the last assignment in Grabar's SET
    ''' list and the last column Leer copies.
    ''' </summary>
    Private _tm15_fea As String


    ''' <summary>
    ''' _bd is built once in the constructor and reused by Leer, GrabarFolio and Grabar. The class
    ''' never replaces it.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Leer sets this to whether a row was found, and both save methods set it to True. Nothing in
    ''' this class reads it.
    ''' </summary>
    Private _isondatabase As Boolean




    ''' <summary>
    ''' strCon goes straight to _bd. No query runs until Leer or a save method is called, so every
    ''' field starts as Nothing.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        ' The connection text is handed on once and not kept by this class. Nothing else is
        ' initialised, so _isondatabase starts False and all 206 String fields start as Nothing.
        _bd = New BD(strCon)
        ' The explicit Return only ends the constructor, and removing it would change nothing.
        Return
    End Sub

    ''' <summary>
    ''' The properties below only store and return their backing field. No conversion or check
    ''' happens here, so whatever text is set is the text Grabar will emit.
    ''' </summary>
    Public Property año() As String
        Get
            ' Returns Nothing until Leer finds a non-null año column or a caller assigns a value.
            Return _año
        End Get
        Set(ByVal value As String)
            _año = value
        End Set
    End Property

    ''' <summary>
    ''' Grabar writes mes and año with a leading "0" and no comma swap, so they are expected to hold
    ''' whole numbers as text.
    ''' </summary>
    Public Property mes() As String
        Get
            ' Returns the text Leer converted from the column, so a stored 3 reads back as "3",
            ' not "03". The leading zero exists only inside the SQL that Grabar builds.
            Return _mes
        End Get
        Set(ByVal value As String)
            _mes = value
        End Set
    End Property

    ''' <summary>
    ''' This is a plain pass-through. The getter shows exactly what Leer copied, with no conversion
    ''' to Boolean or to a number.
    ''' </summary>
    Public Property coninventario() As String
        Get
            Return _coninventario
        End Get
        Set(ByVal value As String)
            _coninventario = value
        End Set
    End Property

    ''' <summary>
    ''' Setting valida_oc changes nothing in the table until Grabar runs, because GrabarFolio does
    ''' not write this column.
    ''' </summary>
    Public Property valida_oc() As String
        Get
            Return _valida_oc
        End Get
        Set(ByVal value As String)
            _valida_oc = value
        End Set
    End Property

    ''' <summary>
    ''' GrabarFolio writes only corre_liberacion. corre_notapedido and corre_cotizacion are saved
    ''' only by the full Grabar.
    ''' </summary>
    Public Property corre_notapedido() As String
        Get
            ' After GrabarFolio runs, this still shows the value loaded earlier, because
            ' GrabarFolio sends only corre_liberacion.
            Return _corre_notapedido
        End Get
        Set(ByVal value As String)
            _corre_notapedido = value
        End Set
    End Property

    ''' <summary>
    ''' As with corre_notapedido, a new value reaches the table only through Grabar, where it is
    ''' written behind the leading "0".
    ''' </summary>
    Public Property corre_cotizacion() As String
        Get
            Return _corre_cotizacion
        End Get
        Set(ByVal value As String)
            _corre_cotizacion = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only field that GrabarFolio saves on its own, without the rest of the record.
    ''' </summary>
    Public Property corre_liberacion() As String
        Get
            ' Neither save method reads the value back after writing. The getter shows what was
            ' set, not what SQL Server stored, and Leer must run again to see the stored value.
            Return _corre_liberacion
        End Get
        Set(ByVal value As String)
            ' A caller can set this and call GrabarFolio without ever calling Leer, because
            ' GrabarFolio reads no other field.
            _corre_liberacion = value
        End Set
    End Property

    ''' <summary>
    ''' This is a pass-through for modifica_fecha. Grabar writes it only behind a "0", so the value
    ''' set here should be numeric text or empty.
    ''' </summary>
    Public Property modifica_fecha() As String
        Get
            Return _modifica_fecha
        End Get
        Set(ByVal value As String)
            _modifica_fecha = value
        End Set
    End Property

    ''' <summary>
    ''' anulacion is stored as given. An empty string and Nothing both end up as 0 in Grabar's
    ''' statement.
    ''' </summary>
    Public Property anulacion() As String
        Get
            Return _anulacion
        End Get
        Set(ByVal value As String)
            _anulacion = value
        End Set
    End Property

    ''' <summary>
    ''' valida_cotizacion is stored as given and saved only by Grabar, behind the "0" prefix.
    ''' </summary>
    Public Property valida_cotizacion() As String
        Get
            Return _valida_cotizacion
        End Get
        Set(ByVal value As String)
            _valida_cotizacion = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other early fields, this one goes through the comma-to-dot swap in Grabar, so it
    ''' may hold a decimal value.
    ''' </summary>
    Public Property interes_cotizacion() As String
        Get
            ' Shows the text as loaded, with the culture's separator, for example "1,5". The dot
            ' appears only in the SQL that Grabar builds. The field itself is not changed, because
            ' String.Replace returns a new string.
            Return _interes_cotizacion
        End Get
        Set(ByVal value As String)
            _interes_cotizacion = value
        End Set
    End Property

    ''' <summary>
    ''' The setter changes memory only, because neither save method writes version.
    ''' </summary>
    Public Property version() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            ' Leer overwrites this on its next successful read whenever the version column is
            ' non-null.
            _version = value
        End Set
    End Property

    ''' <summary>
    ''' From here on, Grabar dereferences each backing field with ToString. Setting any of these
    ''' properties to Nothing makes Grabar throw before anything is sent.
    ''' </summary>
    Public Property cierre_map() As String
        Get
            ' Returns the loaded text unchanged. Grabar's comma swap works on a new string, so
            ' this still shows "0,35" after a save.
            Return _cierre_map
        End Get
        Set(ByVal value As String)
            _cierre_map = value
        End Set
    End Property

    ''' <summary>
    ''' materiales_insumos must hold a non-empty value before Grabar, like every property from
    ''' cierre_map on.
    ''' </summary>
    Public Property materiales_insumos() As String
        Get
            Return _materiales_insumos
        End Get
        Set(ByVal value As String)
            _materiales_insumos = value
        End Set
    End Property

    ''' <summary>
    ''' Text containing an apostrophe is accepted here. NumeroSql doubles the apostrophe when Grabar
    ''' quotes the value.
    ''' </summary>
    Public Property cliche() As String
        Get
            Return _cliche
        End Get
        Set(ByVal value As String)
            _cliche = value
        End Set
    End Property

    ''' <summary>
    ''' conos is the last single value before the rate properties. Grabar writes it right after
    ''' cliche.
    ''' </summary>
    Public Property conos() As String
        Get
            Return _conos
        End Get
        Set(ByVal value As String)
            _conos = value
        End Set
    End Property

    ''' <summary>
    ''' Ink and solvent rate properties. Each value must be non-empty when Grabar runs, because no
    ''' "0" is put in front of it.
    ''' </summary>
    Public Property tintap_map() As String
        Get
            Return _tintap_map
        End Get
        Set(ByVal value As String)
            _tintap_map = value
        End Set
    End Property

    Public Property tintap_selderix() As String
        Get
            Return _tintap_selderix
        End Get
        Set(ByVal value As String)
            _tintap_selderix = value
        End Set
    End Property

    Public Property tintap_hdb() As String
        Get
            Return _tintap_hdb
        End Get
        Set(ByVal value As String)
            _tintap_hdb = value
        End Set
    End Property

    Public Property tintap_film() As String
        Get
            Return _tintap_film
        End Get
        Set(ByVal value As String)
            _tintap_film = value
        End Set
    End Property

    Public Property tintap_fea() As String
        Get
            Return _tintap_fea
        End Get
        Set(ByVal value As String)
            _tintap_fea = value
        End Set
    End Property

    ''' <summary>
    ''' The solventep properties start here. Their values go through the same ToString, swap and
    ''' NumeroSql chain as the tintap rates.
    ''' </summary>
    Public Property solventep_map() As String
        Get
            Return _solventep_map
        End Get
        Set(ByVal value As String)
            _solventep_map = value
        End Set
    End Property

    Public Property solventep_selderix() As String
        Get
            Return _solventep_selderix
        End Get
        Set(ByVal value As String)
            _solventep_selderix = value
        End Set
    End Property

    Public Property solventep_hdb() As String
        Get
            Return _solventep_hdb
        End Get
        Set(ByVal value As String)
            _solventep_hdb = value
        End Set
    End Property

    Public Property solventep_film() As String
        Get
            Return _solventep_film
        End Get
        Set(ByVal value As String)
            _solventep_film = value
        End Set
    End Property

    Public Property solventep_fea() As String
        Get
            Return _solventep_fea
        End Get
        Set(ByVal value As String)
            _solventep_fea = value
        End Set
    End Property

    ''' <summary>
    ''' The tintad properties start here and mirror the tintap group, suffix for suffix.
    ''' </summary>
    Public Property tintad_map() As String
        Get
            Return _tintad_map
        End Get
        Set(ByVal value As String)
            _tintad_map = value
        End Set
    End Property

    Public Property tintad_selderix() As String
        Get
            Return _tintad_selderix
        End Get
        Set(ByVal value As String)
            _tintad_selderix = value
        End Set
    End Property

    Public Property tintad_hdb() As String
        Get
            Return _tintad_hdb
        End Get
        Set(ByVal value As String)
            _tintad_hdb = value
        End Set
    End Property

    Public Property tintad_film() As String
        Get
            Return _tintad_film
        End Get
        Set(ByVal value As String)
            _tintad_film = value
        End Set
    End Property

    Public Property tintad_fea() As String
        Get
            Return _tintad_fea
        End Get
        Set(ByVal value As String)
            _tintad_fea = value
        End Set
    End Property

    ''' <summary>
    ''' The solvented properties start here. They are the last rate group before the stage costs.
    ''' </summary>
    Public Property solvented_map() As String
        Get
            Return _solvented_map
        End Get
        Set(ByVal value As String)
            _solvented_map = value
        End Set
    End Property

    Public Property solvented_selderix() As String
        Get
            Return _solvented_selderix
        End Get
        Set(ByVal value As String)
            _solvented_selderix = value
        End Set
    End Property

    Public Property solvented_hdb() As String
        Get
            Return _solvented_hdb
        End Get
        Set(ByVal value As String)
            _solvented_hdb = value
        End Set
    End Property

    Public Property solvented_film() As String
        Get
            Return _solvented_film
        End Get
        Set(ByVal value As String)
            _solvented_film = value
        End Set
    End Property

    Public Property solvented_fea() As String
        Get
            Return _solvented_fea
        End Get
        Set(ByVal value As String)
            _solvented_fea = value
        End Set
    End Property

    ''' <summary>
    ''' Stage cost properties, one per process and product-line suffix. Grabar writes them with the
    ''' same rules as the rates.
    ''' </summary>
    Public Property extrusion_map() As String
        Get
            Return _extrusion_map
        End Get
        Set(ByVal value As String)
            _extrusion_map = value
        End Set
    End Property

    ''' <summary>
    ''' Each extrusion suffix is independent. Setting extrusion_selderix does not affect the other
    ''' four extrusion values.
    ''' </summary>
    Public Property extrusion_selderix() As String
        Get
            Return _extrusion_selderix
        End Get
        Set(ByVal value As String)
            _extrusion_selderix = value
        End Set
    End Property

    Public Property extrusion_hdb() As String
        Get
            Return _extrusion_hdb
        End Get
        Set(ByVal value As String)
            _extrusion_hdb = value
        End Set
    End Property

    Public Property extrusion_film() As String
        Get
            Return _extrusion_film
        End Get
        Set(ByVal value As String)
            _extrusion_film = value
        End Set
    End Property

    Public Property extrusion_fea() As String
        Get
            Return _extrusion_fea
        End Get
        Set(ByVal value As String)
            _extrusion_fea = value
        End Set
    End Property

    ''' <summary>
    ''' The impresion properties start here. Grabar writes them right after the five extrusion
    ''' values.
    ''' </summary>
    Public Property impresion_map() As String
        Get
            Return _impresion_map
        End Get
        Set(ByVal value As String)
            _impresion_map = value
        End Set
    End Property

    Public Property impresion_selderix() As String
        Get
            Return _impresion_selderix
        End Get
        Set(ByVal value As String)
            _impresion_selderix = value
        End Set
    End Property

    Public Property impresion_hdb() As String
        Get
            Return _impresion_hdb
        End Get
        Set(ByVal value As String)
            _impresion_hdb = value
        End Set
    End Property

    Public Property impresion_film() As String
        Get
            Return _impresion_film
        End Get
        Set(ByVal value As String)
            _impresion_film = value
        End Set
    End Property

    Public Property impresion_fea() As String
        Get
            Return _impresion_fea
        End Get
        Set(ByVal value As String)
            _impresion_fea = value
        End Set
    End Property

    ''' <summary>
    ''' The sellado properties start here and come third among the stage groups.
    ''' </summary>
    Public Property sellado_map() As String
        Get
            Return _sellado_map
        End Get
        Set(ByVal value As String)
            _sellado_map = value
        End Set
    End Property

    Public Property sellado_selderix() As String
        Get
            Return _sellado_selderix
        End Get
        Set(ByVal value As String)
            _sellado_selderix = value
        End Set
    End Property

    Public Property sellado_hdb() As String
        Get
            Return _sellado_hdb
        End Get
        Set(ByVal value As String)
            _sellado_hdb = value
        End Set
    End Property

    Public Property sellado_film() As String
        Get
            Return _sellado_film
        End Get
        Set(ByVal value As String)
            _sellado_film = value
        End Set
    End Property

    Public Property sellado_fea() As String
        Get
            Return _sellado_fea
        End Get
        Set(ByVal value As String)
            _sellado_fea = value
        End Set
    End Property

    ''' <summary>
    ''' The corte properties start here and come last among the stage groups. The tf/tm properties
    ''' follow.
    ''' </summary>
    Public Property corte_map() As String
        Get
            Return _corte_map
        End Get
        Set(ByVal value As String)
            _corte_map = value
        End Set
    End Property

    Public Property corte_selderix() As String
        Get
            Return _corte_selderix
        End Get
        Set(ByVal value As String)
            _corte_selderix = value
        End Set
    End Property

    Public Property corte_hdb() As String
        Get
            Return _corte_hdb
        End Get
        Set(ByVal value As String)
            _corte_hdb = value
        End Set
    End Property

    Public Property corte_film() As String
        Get
            Return _corte_film
        End Get
        Set(ByVal value As String)
            _corte_film = value
        End Set
    End Property

    Public Property corte_fea() As String
        Get
            Return _corte_fea
        End Get
        Set(ByVal value As String)
            _corte_fea = value
        End Set
    End Property

    ''' <summary>
    ''' The tf/tm properties follow the field order: for each suffix, pairs 01 to 15 with tf first.
    ''' Grabar writes them in exactly this order.
    ''' </summary>
    Public Property tf01_map() As String
        Get
            Return _tf01_map
        End Get
        Set(ByVal value As String)
            _tf01_map = value
        End Set
    End Property

    ''' <summary>
    ''' tm01_map is the partner of tf01_map. Both are saved by Grabar in consecutive assignments.
    ''' </summary>
    Public Property tm01_map() As String
        Get
            Return _tm01_map
        End Get
        Set(ByVal value As String)
            _tm01_map = value
        End Set
    End Property

    Public Property tf02_map() As String
        Get
            Return _tf02_map
        End Get
        Set(ByVal value As String)
            _tf02_map = value
        End Set
    End Property

    Public Property tm02_map() As String
        Get
            Return _tm02_map
        End Get
        Set(ByVal value As String)
            _tm02_map = value
        End Set
    End Property

    Public Property tf03_map() As String
        Get
            Return _tf03_map
        End Get
        Set(ByVal value As String)
            _tf03_map = value
        End Set
    End Property

    Public Property tm03_map() As String
        Get
            Return _tm03_map
        End Get
        Set(ByVal value As String)
            _tm03_map = value
        End Set
    End Property

    Public Property tf04_map() As String
        Get
            Return _tf04_map
        End Get
        Set(ByVal value As String)
            _tf04_map = value
        End Set
    End Property

    Public Property tm04_map() As String
        Get
            Return _tm04_map
        End Get
        Set(ByVal value As String)
            _tm04_map = value
        End Set
    End Property

    Public Property tf05_map() As String
        Get
            Return _tf05_map
        End Get
        Set(ByVal value As String)
            _tf05_map = value
        End Set
    End Property

    Public Property tm05_map() As String
        Get
            Return _tm05_map
        End Get
        Set(ByVal value As String)
            _tm05_map = value
        End Set
    End Property

    Public Property tf06_map() As String
        Get
            Return _tf06_map
        End Get
        Set(ByVal value As String)
            _tf06_map = value
        End Set
    End Property

    Public Property tm06_map() As String
        Get
            Return _tm06_map
        End Get
        Set(ByVal value As String)
            _tm06_map = value
        End Set
    End Property

    Public Property tf07_map() As String
        Get
            Return _tf07_map
        End Get
        Set(ByVal value As String)
            _tf07_map = value
        End Set
    End Property

    Public Property tm07_map() As String
        Get
            Return _tm07_map
        End Get
        Set(ByVal value As String)
            _tm07_map = value
        End Set
    End Property

    Public Property tf08_map() As String
        Get
            Return _tf08_map
        End Get
        Set(ByVal value As String)
            _tf08_map = value
        End Set
    End Property

    Public Property tm08_map() As String
        Get
            Return _tm08_map
        End Get
        Set(ByVal value As String)
            _tm08_map = value
        End Set
    End Property

    Public Property tf09_map() As String
        Get
            Return _tf09_map
        End Get
        Set(ByVal value As String)
            _tf09_map = value
        End Set
    End Property

    Public Property tm09_map() As String
        Get
            Return _tm09_map
        End Get
        Set(ByVal value As String)
            _tm09_map = value
        End Set
    End Property

    Public Property tf10_map() As String
        Get
            Return _tf10_map
        End Get
        Set(ByVal value As String)
            _tf10_map = value
        End Set
    End Property

    Public Property tm10_map() As String
        Get
            Return _tm10_map
        End Get
        Set(ByVal value As String)
            _tm10_map = value
        End Set
    End Property

    Public Property tf11_map() As String
        Get
            Return _tf11_map
        End Get
        Set(ByVal value As String)
            _tf11_map = value
        End Set
    End Property

    Public Property tm11_map() As String
        Get
            Return _tm11_map
        End Get
        Set(ByVal value As String)
            _tm11_map = value
        End Set
    End Property

    Public Property tf12_map() As String
        Get
            Return _tf12_map
        End Get
        Set(ByVal value As String)
            _tf12_map = value
        End Set
    End Property

    Public Property tm12_map() As String
        Get
            Return _tm12_map
        End Get
        Set(ByVal value As String)
            _tm12_map = value
        End Set
    End Property

    Public Property tf13_map() As String
        Get
            Return _tf13_map
        End Get
        Set(ByVal value As String)
            _tf13_map = value
        End Set
    End Property

    Public Property tm13_map() As String
        Get
            Return _tm13_map
        End Get
        Set(ByVal value As String)
            _tm13_map = value
        End Set
    End Property

    Public Property tf14_map() As String
        Get
            Return _tf14_map
        End Get
        Set(ByVal value As String)
            _tf14_map = value
        End Set
    End Property

    Public Property tm14_map() As String
        Get
            Return _tm14_map
        End Get
        Set(ByVal value As String)
            _tm14_map = value
        End Set
    End Property

    Public Property tf15_map() As String
        Get
            Return _tf15_map
        End Get
        Set(ByVal value As String)
            _tf15_map = value
        End Set
    End Property

    Public Property tm15_map() As String
        Get
            Return _tm15_map
        End Get
        Set(ByVal value As String)
            _tm15_map = value
        End Set
    End Property

    ''' <summary>
    ''' The selderix tf/tm properties start here, thirty of them, in the same pair order as the _map
    ''' block.
    ''' </summary>
    Public Property tf01_selderix() As String
        Get
            Return _tf01_selderix
        End Get
        Set(ByVal value As String)
            _tf01_selderix = value
        End Set
    End Property

    Public Property tm01_selderix() As String
        Get
            Return _tm01_selderix
        End Get
        Set(ByVal value As String)
            _tm01_selderix = value
        End Set
    End Property

    Public Property tf02_selderix() As String
        Get
            Return _tf02_selderix
        End Get
        Set(ByVal value As String)
            _tf02_selderix = value
        End Set
    End Property

    Public Property tm02_selderix() As String
        Get
            Return _tm02_selderix
        End Get
        Set(ByVal value As String)
            _tm02_selderix = value
        End Set
    End Property

    Public Property tf03_selderix() As String
        Get
            Return _tf03_selderix
        End Get
        Set(ByVal value As String)
            _tf03_selderix = value
        End Set
    End Property

    Public Property tm03_selderix() As String
        Get
            Return _tm03_selderix
        End Get
        Set(ByVal value As String)
            _tm03_selderix = value
        End Set
    End Property

    Public Property tf04_selderix() As String
        Get
            Return _tf04_selderix
        End Get
        Set(ByVal value As String)
            _tf04_selderix = value
        End Set
    End Property

    Public Property tm04_selderix() As String
        Get
            Return _tm04_selderix
        End Get
        Set(ByVal value As String)
            _tm04_selderix = value
        End Set
    End Property

    Public Property tf05_selderix() As String
        Get
            Return _tf05_selderix
        End Get
        Set(ByVal value As String)
            _tf05_selderix = value
        End Set
    End Property

    Public Property tm05_selderix() As String
        Get
            Return _tm05_selderix
        End Get
        Set(ByVal value As String)
            _tm05_selderix = value
        End Set
    End Property

    Public Property tf06_selderix() As String
        Get
            Return _tf06_selderix
        End Get
        Set(ByVal value As String)
            _tf06_selderix = value
        End Set
    End Property

    Public Property tm06_selderix() As String
        Get
            Return _tm06_selderix
        End Get
        Set(ByVal value As String)
            _tm06_selderix = value
        End Set
    End Property

    Public Property tf07_selderix() As String
        Get
            Return _tf07_selderix
        End Get
        Set(ByVal value As String)
            _tf07_selderix = value
        End Set
    End Property

    Public Property tm07_selderix() As String
        Get
            Return _tm07_selderix
        End Get
        Set(ByVal value As String)
            _tm07_selderix = value
        End Set
    End Property

    Public Property tf08_selderix() As String
        Get
            Return _tf08_selderix
        End Get
        Set(ByVal value As String)
            _tf08_selderix = value
        End Set
    End Property

    Public Property tm08_selderix() As String
        Get
            Return _tm08_selderix
        End Get
        Set(ByVal value As String)
            _tm08_selderix = value
        End Set
    End Property

    Public Property tf09_selderix() As String
        Get
            Return _tf09_selderix
        End Get
        Set(ByVal value As String)
            _tf09_selderix = value
        End Set
    End Property

    Public Property tm09_selderix() As String
        Get
            Return _tm09_selderix
        End Get
        Set(ByVal value As String)
            _tm09_selderix = value
        End Set
    End Property

    Public Property tf10_selderix() As String
        Get
            Return _tf10_selderix
        End Get
        Set(ByVal value As String)
            _tf10_selderix = value
        End Set
    End Property

    Public Property tm10_selderix() As String
        Get
            Return _tm10_selderix
        End Get
        Set(ByVal value As String)
            _tm10_selderix = value
        End Set
    End Property

    Public Property tf11_selderix() As String
        Get
            Return _tf11_selderix
        End Get
        Set(ByVal value As String)
            _tf11_selderix = value
        End Set
    End Property

    Public Property tm11_selderix() As String
        Get
            Return _tm11_selderix
        End Get
        Set(ByVal value As String)
            _tm11_selderix = value
        End Set
    End Property

    Public Property tf12_selderix() As String
        Get
            Return _tf12_selderix
        End Get
        Set(ByVal value As String)
            _tf12_selderix = value
        End Set
    End Property

    Public Property tm12_selderix() As String
        Get
            Return _tm12_selderix
        End Get
        Set(ByVal value As String)
            _tm12_selderix = value
        End Set
    End Property

    Public Property tf13_selderix() As String
        Get
            Return _tf13_selderix
        End Get
        Set(ByVal value As String)
            _tf13_selderix = value
        End Set
    End Property

    Public Property tm13_selderix() As String
        Get
            Return _tm13_selderix
        End Get
        Set(ByVal value As String)
            _tm13_selderix = value
        End Set
    End Property

    Public Property tf14_selderix() As String
        Get
            Return _tf14_selderix
        End Get
        Set(ByVal value As String)
            _tf14_selderix = value
        End Set
    End Property

    Public Property tm14_selderix() As String
        Get
            Return _tm14_selderix
        End Get
        Set(ByVal value As String)
            _tm14_selderix = value
        End Set
    End Property

    Public Property tf15_selderix() As String
        Get
            Return _tf15_selderix
        End Get
        Set(ByVal value As String)
            _tf15_selderix = value
        End Set
    End Property

    Public Property tm15_selderix() As String
        Get
            Return _tm15_selderix
        End Get
        Set(ByVal value As String)
            _tm15_selderix = value
        End Set
    End Property

    ''' <summary>
    ''' The hdb tf/tm properties start here, thirty of them.
    ''' </summary>
    Public Property tf01_hdb() As String
        Get
            Return _tf01_hdb
        End Get
        Set(ByVal value As String)
            _tf01_hdb = value
        End Set
    End Property

    Public Property tm01_hdb() As String
        Get
            Return _tm01_hdb
        End Get
        Set(ByVal value As String)
            _tm01_hdb = value
        End Set
    End Property

    Public Property tf02_hdb() As String
        Get
            Return _tf02_hdb
        End Get
        Set(ByVal value As String)
            _tf02_hdb = value
        End Set
    End Property

    Public Property tm02_hdb() As String
        Get
            Return _tm02_hdb
        End Get
        Set(ByVal value As String)
            _tm02_hdb = value
        End Set
    End Property

    Public Property tf03_hdb() As String
        Get
            Return _tf03_hdb
        End Get
        Set(ByVal value As String)
            _tf03_hdb = value
        End Set
    End Property

    Public Property tm03_hdb() As String
        Get
            Return _tm03_hdb
        End Get
        Set(ByVal value As String)
            _tm03_hdb = value
        End Set
    End Property

    Public Property tf04_hdb() As String
        Get
            Return _tf04_hdb
        End Get
        Set(ByVal value As String)
            _tf04_hdb = value
        End Set
    End Property

    Public Property tm04_hdb() As String
        Get
            Return _tm04_hdb
        End Get
        Set(ByVal value As String)
            _tm04_hdb = value
        End Set
    End Property

    Public Property tf05_hdb() As String
        Get
            Return _tf05_hdb
        End Get
        Set(ByVal value As String)
            _tf05_hdb = value
        End Set
    End Property

    Public Property tm05_hdb() As String
        Get
            Return _tm05_hdb
        End Get
        Set(ByVal value As String)
            _tm05_hdb = value
        End Set
    End Property

    Public Property tf06_hdb() As String
        Get
            Return _tf06_hdb
        End Get
        Set(ByVal value As String)
            _tf06_hdb = value
        End Set
    End Property

    Public Property tm06_hdb() As String
        Get
            Return _tm06_hdb
        End Get
        Set(ByVal value As String)
            _tm06_hdb = value
        End Set
    End Property

    Public Property tf07_hdb() As String
        Get
            Return _tf07_hdb
        End Get
        Set(ByVal value As String)
            _tf07_hdb = value
        End Set
    End Property

    Public Property tm07_hdb() As String
        Get
            Return _tm07_hdb
        End Get
        Set(ByVal value As String)
            _tm07_hdb = value
        End Set
    End Property

    Public Property tf08_hdb() As String
        Get
            Return _tf08_hdb
        End Get
        Set(ByVal value As String)
            _tf08_hdb = value
        End Set
    End Property

    Public Property tm08_hdb() As String
        Get
            Return _tm08_hdb
        End Get
        Set(ByVal value As String)
            _tm08_hdb = value
        End Set
    End Property

    Public Property tf09_hdb() As String
        Get
            Return _tf09_hdb
        End Get
        Set(ByVal value As String)
            _tf09_hdb = value
        End Set
    End Property

    Public Property tm09_hdb() As String
        Get
            Return _tm09_hdb
        End Get
        Set(ByVal value As String)
            _tm09_hdb = value
        End Set
    End Property

    Public Property tf10_hdb() As String
        Get
            Return _tf10_hdb
        End Get
        Set(ByVal value As String)
            _tf10_hdb = value
        End Set
    End Property

    Public Property tm10_hdb() As String
        Get
            Return _tm10_hdb
        End Get
        Set(ByVal value As String)
            _tm10_hdb = value
        End Set
    End Property

    Public Property tf11_hdb() As String
        Get
            Return _tf11_hdb
        End Get
        Set(ByVal value As String)
            _tf11_hdb = value
        End Set
    End Property

    Public Property tm11_hdb() As String
        Get
            Return _tm11_hdb
        End Get
        Set(ByVal value As String)
            _tm11_hdb = value
        End Set
    End Property

    Public Property tf12_hdb() As String
        Get
            Return _tf12_hdb
        End Get
        Set(ByVal value As String)
            _tf12_hdb = value
        End Set
    End Property

    Public Property tm12_hdb() As String
        Get
            Return _tm12_hdb
        End Get
        Set(ByVal value As String)
            _tm12_hdb = value
        End Set
    End Property

    Public Property tf13_hdb() As String
        Get
            Return _tf13_hdb
        End Get
        Set(ByVal value As String)
            _tf13_hdb = value
        End Set
    End Property

    Public Property tm13_hdb() As String
        Get
            Return _tm13_hdb
        End Get
        Set(ByVal value As String)
            _tm13_hdb = value
        End Set
    End Property

    Public Property tf14_hdb() As String
        Get
            Return _tf14_hdb
        End Get
        Set(ByVal value As String)
            _tf14_hdb = value
        End Set
    End Property

    Public Property tm14_hdb() As String
        Get
            Return _tm14_hdb
        End Get
        Set(ByVal value As String)
            _tm14_hdb = value
        End Set
    End Property

    Public Property tf15_hdb() As String
        Get
            Return _tf15_hdb
        End Get
        Set(ByVal value As String)
            _tf15_hdb = value
        End Set
    End Property

    Public Property tm15_hdb() As String
        Get
            Return _tm15_hdb
        End Get
        Set(ByVal value As String)
            _tm15_hdb = value
        End Set
    End Property

    ''' <summary>
    ''' The film tf/tm properties start here, thirty of them.
    ''' </summary>
    Public Property tf01_film() As String
        Get
            Return _tf01_film
        End Get
        Set(ByVal value As String)
            _tf01_film = value
        End Set
    End Property

    Public Property tm01_film() As String
        Get
            Return _tm01_film
        End Get
        Set(ByVal value As String)
            _tm01_film = value
        End Set
    End Property

    Public Property tf02_film() As String
        Get
            Return _tf02_film
        End Get
        Set(ByVal value As String)
            _tf02_film = value
        End Set
    End Property

    Public Property tm02_film() As String
        Get
            Return _tm02_film
        End Get
        Set(ByVal value As String)
            _tm02_film = value
        End Set
    End Property

    Public Property tf03_film() As String
        Get
            Return _tf03_film
        End Get
        Set(ByVal value As String)
            _tf03_film = value
        End Set
    End Property

    Public Property tm03_film() As String
        Get
            Return _tm03_film
        End Get
        Set(ByVal value As String)
            _tm03_film = value
        End Set
    End Property

    Public Property tf04_film() As String
        Get
            Return _tf04_film
        End Get
        Set(ByVal value As String)
            _tf04_film = value
        End Set
    End Property

    Public Property tm04_film() As String
        Get
            Return _tm04_film
        End Get
        Set(ByVal value As String)
            _tm04_film = value
        End Set
    End Property

    Public Property tf05_film() As String
        Get
            Return _tf05_film
        End Get
        Set(ByVal value As String)
            _tf05_film = value
        End Set
    End Property

    Public Property tm05_film() As String
        Get
            Return _tm05_film
        End Get
        Set(ByVal value As String)
            _tm05_film = value
        End Set
    End Property

    Public Property tf06_film() As String
        Get
            Return _tf06_film
        End Get
        Set(ByVal value As String)
            _tf06_film = value
        End Set
    End Property

    Public Property tm06_film() As String
        Get
            Return _tm06_film
        End Get
        Set(ByVal value As String)
            _tm06_film = value
        End Set
    End Property

    Public Property tf07_film() As String
        Get
            Return _tf07_film
        End Get
        Set(ByVal value As String)
            _tf07_film = value
        End Set
    End Property

    Public Property tm07_film() As String
        Get
            Return _tm07_film
        End Get
        Set(ByVal value As String)
            _tm07_film = value
        End Set
    End Property

    Public Property tf08_film() As String
        Get
            Return _tf08_film
        End Get
        Set(ByVal value As String)
            _tf08_film = value
        End Set
    End Property

    Public Property tm08_film() As String
        Get
            Return _tm08_film
        End Get
        Set(ByVal value As String)
            _tm08_film = value
        End Set
    End Property

    Public Property tf09_film() As String
        Get
            Return _tf09_film
        End Get
        Set(ByVal value As String)
            _tf09_film = value
        End Set
    End Property

    Public Property tm09_film() As String
        Get
            Return _tm09_film
        End Get
        Set(ByVal value As String)
            _tm09_film = value
        End Set
    End Property

    Public Property tf10_film() As String
        Get
            Return _tf10_film
        End Get
        Set(ByVal value As String)
            _tf10_film = value
        End Set
    End Property

    Public Property tm10_film() As String
        Get
            Return _tm10_film
        End Get
        Set(ByVal value As String)
            _tm10_film = value
        End Set
    End Property

    Public Property tf11_film() As String
        Get
            Return _tf11_film
        End Get
        Set(ByVal value As String)
            _tf11_film = value
        End Set
    End Property

    Public Property tm11_film() As String
        Get
            Return _tm11_film
        End Get
        Set(ByVal value As String)
            _tm11_film = value
        End Set
    End Property

    Public Property tf12_film() As String
        Get
            Return _tf12_film
        End Get
        Set(ByVal value As String)
            _tf12_film = value
        End Set
    End Property

    Public Property tm12_film() As String
        Get
            Return _tm12_film
        End Get
        Set(ByVal value As String)
            _tm12_film = value
        End Set
    End Property

    Public Property tf13_film() As String
        Get
            Return _tf13_film
        End Get
        Set(ByVal value As String)
            _tf13_film = value
        End Set
    End Property

    Public Property tm13_film() As String
        Get
            Return _tm13_film
        End Get
        Set(ByVal value As String)
            _tm13_film = value
        End Set
    End Property

    Public Property tf14_film() As String
        Get
            Return _tf14_film
        End Get
        Set(ByVal value As String)
            _tf14_film = value
        End Set
    End Property

    Public Property tm14_film() As String
        Get
            Return _tm14_film
        End Get
        Set(ByVal value As String)
            _tm14_film = value
        End Set
    End Property

    Public Property tf15_film() As String
        Get
            Return _tf15_film
        End Get
        Set(ByVal value As String)
            _tf15_film = value
        End Set
    End Property

    Public Property tm15_film() As String
        Get
            Return _tm15_film
        End Get
        Set(ByVal value As String)
            _tm15_film = value
        End Set
    End Property

    ''' <summary>
    ''' The fea tf/tm properties start here, the last block of thirty.
    ''' </summary>
    Public Property tf01_fea() As String
        Get
            Return _tf01_fea
        End Get
        Set(ByVal value As String)
            _tf01_fea = value
        End Set
    End Property

    Public Property tm01_fea() As String
        Get
            Return _tm01_fea
        End Get
        Set(ByVal value As String)
            _tm01_fea = value
        End Set
    End Property

    Public Property tf02_fea() As String
        Get
            Return _tf02_fea
        End Get
        Set(ByVal value As String)
            _tf02_fea = value
        End Set
    End Property

    Public Property tm02_fea() As String
        Get
            Return _tm02_fea
        End Get
        Set(ByVal value As String)
            _tm02_fea = value
        End Set
    End Property

    Public Property tf03_fea() As String
        Get
            Return _tf03_fea
        End Get
        Set(ByVal value As String)
            _tf03_fea = value
        End Set
    End Property

    Public Property tm03_fea() As String
        Get
            Return _tm03_fea
        End Get
        Set(ByVal value As String)
            _tm03_fea = value
        End Set
    End Property

    Public Property tf04_fea() As String
        Get
            Return _tf04_fea
        End Get
        Set(ByVal value As String)
            _tf04_fea = value
        End Set
    End Property

    Public Property tm04_fea() As String
        Get
            Return _tm04_fea
        End Get
        Set(ByVal value As String)
            _tm04_fea = value
        End Set
    End Property

    Public Property tf05_fea() As String
        Get
            Return _tf05_fea
        End Get
        Set(ByVal value As String)
            _tf05_fea = value
        End Set
    End Property

    Public Property tm05_fea() As String
        Get
            Return _tm05_fea
        End Get
        Set(ByVal value As String)
            _tm05_fea = value
        End Set
    End Property

    Public Property tf06_fea() As String
        Get
            Return _tf06_fea
        End Get
        Set(ByVal value As String)
            _tf06_fea = value
        End Set
    End Property

    Public Property tm06_fea() As String
        Get
            Return _tm06_fea
        End Get
        Set(ByVal value As String)
            _tm06_fea = value
        End Set
    End Property

    Public Property tf07_fea() As String
        Get
            Return _tf07_fea
        End Get
        Set(ByVal value As String)
            _tf07_fea = value
        End Set
    End Property

    Public Property tm07_fea() As String
        Get
            Return _tm07_fea
        End Get
        Set(ByVal value As String)
            _tm07_fea = value
        End Set
    End Property

    Public Property tf08_fea() As String
        Get
            Return _tf08_fea
        End Get
        Set(ByVal value As String)
            _tf08_fea = value
        End Set
    End Property

    Public Property tm08_fea() As String
        Get
            Return _tm08_fea
        End Get
        Set(ByVal value As String)
            _tm08_fea = value
        End Set
    End Property

    Public Property tf09_fea() As String
        Get
            Return _tf09_fea
        End Get
        Set(ByVal value As String)
            _tf09_fea = value
        End Set
    End Property

    Public Property tm09_fea() As String
        Get
            Return _tm09_fea
        End Get
        Set(ByVal value As String)
            _tm09_fea = value
        End Set
    End Property

    Public Property tf10_fea() As String
        Get
            Return _tf10_fea
        End Get
        Set(ByVal value As String)
            _tf10_fea = value
        End Set
    End Property

    Public Property tm10_fea() As String
        Get
            Return _tm10_fea
        End Get
        Set(ByVal value As String)
            _tm10_fea = value
        End Set
    End Property

    Public Property tf11_fea() As String
        Get
            Return _tf11_fea
        End Get
        Set(ByVal value As String)
            _tf11_fea = value
        End Set
    End Property

    Public Property tm11_fea() As String
        Get
            Return _tm11_fea
        End Get
        Set(ByVal value As String)
            _tm11_fea = value
        End Set
    End Property

    Public Property tf12_fea() As String
        Get
            Return _tf12_fea
        End Get
        Set(ByVal value As String)
            _tf12_fea = value
        End Set
    End Property

    Public Property tm12_fea() As String
        Get
            Return _tm12_fea
        End Get
        Set(ByVal value As String)
            _tm12_fea = value
        End Set
    End Property

    Public Property tf13_fea() As String
        Get
            Return _tf13_fea
        End Get
        Set(ByVal value As String)
            _tf13_fea = value
        End Set
    End Property

    Public Property tm13_fea() As String
        Get
            Return _tm13_fea
        End Get
        Set(ByVal value As String)
            _tm13_fea = value
        End Set
    End Property

    Public Property tf14_fea() As String
        Get
            Return _tf14_fea
        End Get
        Set(ByVal value As String)
            _tf14_fea = value
        End Set
    End Property

    Public Property tm14_fea() As String
        Get
            Return _tm14_fea
        End Get
        Set(ByVal value As String)
            _tm14_fea = value
        End Set
    End Property

    Public Property tf15_fea() As String
        Get
            Return _tf15_fea
        End Get
        Set(ByVal value As String)
            _tf15_fea = value
        End Set
    End Property

    ''' <summary>
    ''' tm15_fea is the last property. Its field is the last one Leer copies and the last one Grabar
    ''' writes.
    ''' </summary>
    Public Property tm15_fea() As String
        Get
            Return _tm15_fea
        End Get
        Set(ByVal value As String)
            _tm15_fea = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the settings row into the fields. Returns True when a row was read and False when the
    ''' table is empty. On False every field keeps its earlier value, which on a new instance is
    ''' Nothing.
    ''' </summary>
    Public Function Leer() As Boolean

        ' strsql holds a fixed query. No value from this object is placed in it.
        Dim strsql As String
        ' reg is read by column name throughout, so the column order that SELECT * returns does
        ' not matter, only the names do.
        Dim reg As SqlDataReader
        ' There is no WHERE clause. The table is treated as holding a single settings row, and
        ' only the first row returned is read. GrabarFolio and Grabar also update without a WHERE,
        ' so any second row would be overwritten on save but never loaded.
        strsql = " SELECT * FROM DalraLio.dbo.Parametros "

        ' reg stays open while every column is copied. It is closed at the end of this function.
        reg = _bd.obtenerDatos(strsql)

        ' Read is called once, so only the first row is ever examined.
        If reg.Read() Then

            ' A column is copied only when it is not DBNull, so a NULL column leaves the field as
            ' it was. A repeated Leer can therefore keep a value from an earlier call or from a
            ' setter. Indexing the reader by a column name that the table lacks throws
            ' IndexOutOfRangeException, so every name listed here must exist as a column.
            If Not IsDBNull(reg("año")) Then
                ' The assignment converts the column value to a String under the current culture.
                _año = reg("año")
            End If
            ' mes is copied after año even though Grabar writes mes first. The order of copies has
            ' no effect, because each column is fetched by name.
            If Not IsDBNull(reg("mes")) Then
                _mes = reg("mes")
            End If
            ' coninventario is copied only when non-null, so a NULL column leaves any earlier
            ' in-memory value in place.
            If Not IsDBNull(reg("coninventario")) Then
                _coninventario = reg("coninventario")
            End If
            If Not IsDBNull(reg("valida_oc")) Then
                _valida_oc = reg("valida_oc")
            End If
            If Not IsDBNull(reg("corre_notapedido")) Then
                _corre_notapedido = reg("corre_notapedido")
            End If
            If Not IsDBNull(reg("corre_cotizacion")) Then
                _corre_cotizacion = reg("corre_cotizacion")
            End If
            ' Running Leer after GrabarFolio brings the saved value back into this field. It also
            ' replaces any unsaved in-memory edits to other fields whose columns are non-null.
            If Not IsDBNull(reg("corre_liberacion")) Then
                _corre_liberacion = reg("corre_liberacion")
            End If
            If Not IsDBNull(reg("modifica_fecha")) Then
                _modifica_fecha = reg("modifica_fecha")
            End If

            ' anulacion follows the same rule: a NULL column leaves the field as it was.
            If Not IsDBNull(reg("anulacion")) Then
                _anulacion = reg("anulacion")
            End If

            If Not IsDBNull(reg("valida_cotizacion")) Then
                _valida_cotizacion = reg("valida_cotizacion")
            End If
            If Not IsDBNull(reg("interes_cotizacion")) Then
                ' A decimal column here produces text with the current culture's separator, which
                ' Grabar converts back to a dot before saving.
                _interes_cotizacion = reg("interes_cotizacion")
            End If
            ' version is read here even though Grabar never writes it back.
            If Not IsDBNull(reg("version")) Then
                ' If the version column holds NULL, a value set through the version property
                ' survives the reload.
                _version = reg("version")
            End If

            If Not IsDBNull(reg("cierre_map")) Then
                ' Decimal columns arrive as text in the current culture. Under a culture that uses
                ' a comma as the decimal separator, 0.35 becomes "0,35", and Grabar turns it back
                ' into "0.35" before saving.
                _cierre_map = reg("cierre_map")
            End If

            ' From here to the end, a NULL column leaves Nothing on a fresh instance, and that
            ' Nothing makes a later Grabar throw at its ToString call.
            If Not IsDBNull(reg("materiales_insumos")) Then
                _materiales_insumos = reg("materiales_insumos")
            End If
            If Not IsDBNull(reg("cliche")) Then
                _cliche = reg("cliche")
            End If
            If Not IsDBNull(reg("conos")) Then
                _conos = reg("conos")
            End If
            ' The rate columns are copied in the same group and suffix order as the fields are
            ' declared: tintap, solventep, tintad, solvented, each with map, selderix, hdb, film
            ' and fea.
            If Not IsDBNull(reg("tintap_map")) Then
                _tintap_map = reg("tintap_map")
            End If
            If Not IsDBNull(reg("tintap_selderix")) Then
                _tintap_selderix = reg("tintap_selderix")
            End If
            If Not IsDBNull(reg("tintap_hdb")) Then
                _tintap_hdb = reg("tintap_hdb")
            End If
            If Not IsDBNull(reg("tintap_film")) Then
                _tintap_film = reg("tintap_film")
            End If
            If Not IsDBNull(reg("tintap_fea")) Then
                _tintap_fea = reg("tintap_fea")
            End If
            ' The solventep columns start here, in the same suffix order as tintap.
            If Not IsDBNull(reg("solventep_map")) Then
                _solventep_map = reg("solventep_map")
            End If
            If Not IsDBNull(reg("solventep_selderix")) Then
                _solventep_selderix = reg("solventep_selderix")
            End If
            If Not IsDBNull(reg("solventep_hdb")) Then
                _solventep_hdb = reg("solventep_hdb")
            End If
            If Not IsDBNull(reg("solventep_film")) Then
                _solventep_film = reg("solventep_film")
            End If
            If Not IsDBNull(reg("solventep_fea")) Then
                _solventep_fea = reg("solventep_fea")
            End If
            ' The tintad columns start here.
            If Not IsDBNull(reg("tintad_map")) Then
                _tintad_map = reg("tintad_map")
            End If
            If Not IsDBNull(reg("tintad_selderix")) Then
                _tintad_selderix = reg("tintad_selderix")
            End If
            If Not IsDBNull(reg("tintad_hdb")) Then
                _tintad_hdb = reg("tintad_hdb")
            End If
            If Not IsDBNull(reg("tintad_film")) Then
                _tintad_film = reg("tintad_film")
            End If
            If Not IsDBNull(reg("tintad_fea")) Then
                _tintad_fea = reg("tintad_fea")
            End If
            ' The solvented columns start here, the last rate group.
            If Not IsDBNull(reg("solvented_map")) Then
                _solvented_map = reg("solvented_map")
            End If
            If Not IsDBNull(reg("solvented_selderix")) Then
                _solvented_selderix = reg("solvented_selderix")
            End If
            If Not IsDBNull(reg("solvented_hdb")) Then
                _solvented_hdb = reg("solvented_hdb")
            End If
            If Not IsDBNull(reg("solvented_film")) Then
                _solvented_film = reg("solvented_film")
            End If
            If Not IsDBNull(reg("solvented_fea")) Then
                _solvented_fea = reg("solvented_fea")
            End If
            ' The stage cost columns start here: extrusion, impresion, sellado and corte, five
            ' suffixes each.
            If Not IsDBNull(reg("extrusion_map")) Then
                _extrusion_map = reg("extrusion_map")
            End If
            If Not IsDBNull(reg("extrusion_selderix")) Then
                _extrusion_selderix = reg("extrusion_selderix")
            End If
            If Not IsDBNull(reg("extrusion_hdb")) Then
                _extrusion_hdb = reg("extrusion_hdb")
            End If
            If Not IsDBNull(reg("extrusion_film")) Then
                _extrusion_film = reg("extrusion_film")
            End If
            If Not IsDBNull(reg("extrusion_fea")) Then
                _extrusion_fea = reg("extrusion_fea")
            End If
            ' The impresion columns start here.
            If Not IsDBNull(reg("impresion_map")) Then
                _impresion_map = reg("impresion_map")
            End If
            If Not IsDBNull(reg("impresion_selderix")) Then
                _impresion_selderix = reg("impresion_selderix")
            End If
            If Not IsDBNull(reg("impresion_hdb")) Then
                _impresion_hdb = reg("impresion_hdb")
            End If
            If Not IsDBNull(reg("impresion_film")) Then
                _impresion_film = reg("impresion_film")
            End If
            If Not IsDBNull(reg("impresion_fea")) Then
                _impresion_fea = reg("impresion_fea")
            End If
            ' The sellado columns start here.
            If Not IsDBNull(reg("sellado_map")) Then
                _sellado_map = reg("sellado_map")
            End If
            If Not IsDBNull(reg("sellado_selderix")) Then
                _sellado_selderix = reg("sellado_selderix")
            End If
            If Not IsDBNull(reg("sellado_hdb")) Then
                _sellado_hdb = reg("sellado_hdb")
            End If
            If Not IsDBNull(reg("sellado_film")) Then
                _sellado_film = reg("sellado_film")
            End If
            If Not IsDBNull(reg("sellado_fea")) Then
                _sellado_fea = reg("sellado_fea")
            End If
            ' The corte columns start here, the last stage group before the tf/tm blocks.
            If Not IsDBNull(reg("corte_map")) Then
                _corte_map = reg("corte_map")
            End If
            If Not IsDBNull(reg("corte_selderix")) Then
                _corte_selderix = reg("corte_selderix")
            End If
            If Not IsDBNull(reg("corte_hdb")) Then
                _corte_hdb = reg("corte_hdb")
            End If
            If Not IsDBNull(reg("corte_film")) Then
                _corte_film = reg("corte_film")
            End If
            If Not IsDBNull(reg("corte_fea")) Then
                _corte_fea = reg("corte_fea")
            End If
            ' The tf/tm columns are read pair by pair for each suffix in the same order as Grabar
            ' writes them, so the two lists can be compared line for line.
            If Not IsDBNull(reg("tf01_map")) Then
                ' Each of the 150 tf/tm copies below has this shape: the column is fetched once
                ' for the DBNull test and again for the copy.
                _tf01_map = reg("tf01_map")
            End If
            If Not IsDBNull(reg("tm01_map")) Then
                _tm01_map = reg("tm01_map")
            End If
            If Not IsDBNull(reg("tf02_map")) Then
                _tf02_map = reg("tf02_map")
            End If
            If Not IsDBNull(reg("tm02_map")) Then
                _tm02_map = reg("tm02_map")
            End If
            If Not IsDBNull(reg("tf03_map")) Then
                _tf03_map = reg("tf03_map")
            End If
            If Not IsDBNull(reg("tm03_map")) Then
                _tm03_map = reg("tm03_map")
            End If
            If Not IsDBNull(reg("tf04_map")) Then
                _tf04_map = reg("tf04_map")
            End If
            If Not IsDBNull(reg("tm04_map")) Then
                _tm04_map = reg("tm04_map")
            End If
            If Not IsDBNull(reg("tf05_map")) Then
                _tf05_map = reg("tf05_map")
            End If
            If Not IsDBNull(reg("tm05_map")) Then
                _tm05_map = reg("tm05_map")
            End If
            If Not IsDBNull(reg("tf06_map")) Then
                _tf06_map = reg("tf06_map")
            End If
            If Not IsDBNull(reg("tm06_map")) Then
                _tm06_map = reg("tm06_map")
            End If
            If Not IsDBNull(reg("tf07_map")) Then
                _tf07_map = reg("tf07_map")
            End If
            If Not IsDBNull(reg("tm07_map")) Then
                _tm07_map = reg("tm07_map")
            End If
            If Not IsDBNull(reg("tf08_map")) Then
                _tf08_map = reg("tf08_map")
            End If
            If Not IsDBNull(reg("tm08_map")) Then
                _tm08_map = reg("tm08_map")
            End If
            If Not IsDBNull(reg("tf09_map")) Then
                _tf09_map = reg("tf09_map")
            End If
            If Not IsDBNull(reg("tm09_map")) Then
                _tm09_map = reg("tm09_map")
            End If
            If Not IsDBNull(reg("tf10_map")) Then
                _tf10_map = reg("tf10_map")
            End If
            If Not IsDBNull(reg("tm10_map")) Then
                _tm10_map = reg("tm10_map")
            End If
            If Not IsDBNull(reg("tf11_map")) Then
                _tf11_map = reg("tf11_map")
            End If
            If Not IsDBNull(reg("tm11_map")) Then
                _tm11_map = reg("tm11_map")
            End If
            If Not IsDBNull(reg("tf12_map")) Then
                _tf12_map = reg("tf12_map")
            End If
            If Not IsDBNull(reg("tm12_map")) Then
                _tm12_map = reg("tm12_map")
            End If
            If Not IsDBNull(reg("tf13_map")) Then
                _tf13_map = reg("tf13_map")
            End If
            If Not IsDBNull(reg("tm13_map")) Then
                _tm13_map = reg("tm13_map")
            End If
            If Not IsDBNull(reg("tf14_map")) Then
                _tf14_map = reg("tf14_map")
            End If
            If Not IsDBNull(reg("tm14_map")) Then
                _tm14_map = reg("tm14_map")
            End If
            If Not IsDBNull(reg("tf15_map")) Then
                _tf15_map = reg("tf15_map")
            End If
            If Not IsDBNull(reg("tm15_map")) Then
                _tm15_map = reg("tm15_map")
            End If
            ' The selderix block starts here, thirty columns after the _map block.
            If Not IsDBNull(reg("tf01_selderix")) Then
                _tf01_selderix = reg("tf01_selderix")
            End If
            If Not IsDBNull(reg("tm01_selderix")) Then
                _tm01_selderix = reg("tm01_selderix")
            End If
            If Not IsDBNull(reg("tf02_selderix")) Then
                _tf02_selderix = reg("tf02_selderix")
            End If
            If Not IsDBNull(reg("tm02_selderix")) Then
                _tm02_selderix = reg("tm02_selderix")
            End If
            If Not IsDBNull(reg("tf03_selderix")) Then
                _tf03_selderix = reg("tf03_selderix")
            End If
            If Not IsDBNull(reg("tm03_selderix")) Then
                _tm03_selderix = reg("tm03_selderix")
            End If
            If Not IsDBNull(reg("tf04_selderix")) Then
                _tf04_selderix = reg("tf04_selderix")
            End If
            If Not IsDBNull(reg("tm04_selderix")) Then
                _tm04_selderix = reg("tm04_selderix")
            End If
            If Not IsDBNull(reg("tf05_selderix")) Then
                _tf05_selderix = reg("tf05_selderix")
            End If
            If Not IsDBNull(reg("tm05_selderix")) Then
                _tm05_selderix = reg("tm05_selderix")
            End If
            If Not IsDBNull(reg("tf06_selderix")) Then
                _tf06_selderix = reg("tf06_selderix")
            End If
            If Not IsDBNull(reg("tm06_selderix")) Then
                _tm06_selderix = reg("tm06_selderix")
            End If
            If Not IsDBNull(reg("tf07_selderix")) Then
                _tf07_selderix = reg("tf07_selderix")
            End If
            If Not IsDBNull(reg("tm07_selderix")) Then
                _tm07_selderix = reg("tm07_selderix")
            End If
            If Not IsDBNull(reg("tf08_selderix")) Then
                _tf08_selderix = reg("tf08_selderix")
            End If
            If Not IsDBNull(reg("tm08_selderix")) Then
                _tm08_selderix = reg("tm08_selderix")
            End If
            If Not IsDBNull(reg("tf09_selderix")) Then
                _tf09_selderix = reg("tf09_selderix")
            End If
            If Not IsDBNull(reg("tm09_selderix")) Then
                _tm09_selderix = reg("tm09_selderix")
            End If
            If Not IsDBNull(reg("tf10_selderix")) Then
                _tf10_selderix = reg("tf10_selderix")
            End If
            If Not IsDBNull(reg("tm10_selderix")) Then
                _tm10_selderix = reg("tm10_selderix")
            End If
            If Not IsDBNull(reg("tf11_selderix")) Then
                _tf11_selderix = reg("tf11_selderix")
            End If
            If Not IsDBNull(reg("tm11_selderix")) Then
                _tm11_selderix = reg("tm11_selderix")
            End If
            If Not IsDBNull(reg("tf12_selderix")) Then
                _tf12_selderix = reg("tf12_selderix")
            End If
            If Not IsDBNull(reg("tm12_selderix")) Then
                _tm12_selderix = reg("tm12_selderix")
            End If
            If Not IsDBNull(reg("tf13_selderix")) Then
                _tf13_selderix = reg("tf13_selderix")
            End If
            If Not IsDBNull(reg("tm13_selderix")) Then
                _tm13_selderix = reg("tm13_selderix")
            End If
            If Not IsDBNull(reg("tf14_selderix")) Then
                _tf14_selderix = reg("tf14_selderix")
            End If
            If Not IsDBNull(reg("tm14_selderix")) Then
                _tm14_selderix = reg("tm14_selderix")
            End If
            If Not IsDBNull(reg("tf15_selderix")) Then
                _tf15_selderix = reg("tf15_selderix")
            End If
            If Not IsDBNull(reg("tm15_selderix")) Then
                _tm15_selderix = reg("tm15_selderix")
            End If
            ' The hdb block starts here.
            If Not IsDBNull(reg("tf01_hdb")) Then
                _tf01_hdb = reg("tf01_hdb")
            End If
            If Not IsDBNull(reg("tm01_hdb")) Then
                _tm01_hdb = reg("tm01_hdb")
            End If
            If Not IsDBNull(reg("tf02_hdb")) Then
                _tf02_hdb = reg("tf02_hdb")
            End If
            If Not IsDBNull(reg("tm02_hdb")) Then
                _tm02_hdb = reg("tm02_hdb")
            End If
            If Not IsDBNull(reg("tf03_hdb")) Then
                _tf03_hdb = reg("tf03_hdb")
            End If
            If Not IsDBNull(reg("tm03_hdb")) Then
                _tm03_hdb = reg("tm03_hdb")
            End If
            If Not IsDBNull(reg("tf04_hdb")) Then
                _tf04_hdb = reg("tf04_hdb")
            End If
            If Not IsDBNull(reg("tm04_hdb")) Then
                _tm04_hdb = reg("tm04_hdb")
            End If
            If Not IsDBNull(reg("tf05_hdb")) Then
                _tf05_hdb = reg("tf05_hdb")
            End If
            If Not IsDBNull(reg("tm05_hdb")) Then
                _tm05_hdb = reg("tm05_hdb")
            End If
            If Not IsDBNull(reg("tf06_hdb")) Then
                _tf06_hdb = reg("tf06_hdb")
            End If
            If Not IsDBNull(reg("tm06_hdb")) Then
                _tm06_hdb = reg("tm06_hdb")
            End If
            If Not IsDBNull(reg("tf07_hdb")) Then
                _tf07_hdb = reg("tf07_hdb")
            End If
            If Not IsDBNull(reg("tm07_hdb")) Then
                _tm07_hdb = reg("tm07_hdb")
            End If
            If Not IsDBNull(reg("tf08_hdb")) Then
                _tf08_hdb = reg("tf08_hdb")
            End If
            If Not IsDBNull(reg("tm08_hdb")) Then
                _tm08_hdb = reg("tm08_hdb")
            End If
            If Not IsDBNull(reg("tf09_hdb")) Then
                _tf09_hdb = reg("tf09_hdb")
            End If
            If Not IsDBNull(reg("tm09_hdb")) Then
                _tm09_hdb = reg("tm09_hdb")
            End If
            If Not IsDBNull(reg("tf10_hdb")) Then
                _tf10_hdb = reg("tf10_hdb")
            End If
            If Not IsDBNull(reg("tm10_hdb")) Then
                _tm10_hdb = reg("tm10_hdb")
            End If
            If Not IsDBNull(reg("tf11_hdb")) Then
                _tf11_hdb = reg("tf11_hdb")
            End If
            If Not IsDBNull(reg("tm11_hdb")) Then
                _tm11_hdb = reg("tm11_hdb")
            End If
            If Not IsDBNull(reg("tf12_hdb")) Then
                _tf12_hdb = reg("tf12_hdb")
            End If
            If Not IsDBNull(reg("tm12_hdb")) Then
                _tm12_hdb = reg("tm12_hdb")
            End If
            If Not IsDBNull(reg("tf13_hdb")) Then
                _tf13_hdb = reg("tf13_hdb")
            End If
            If Not IsDBNull(reg("tm13_hdb")) Then
                _tm13_hdb = reg("tm13_hdb")
            End If
            If Not IsDBNull(reg("tf14_hdb")) Then
                _tf14_hdb = reg("tf14_hdb")
            End If
            If Not IsDBNull(reg("tm14_hdb")) Then
                _tm14_hdb = reg("tm14_hdb")
            End If
            If Not IsDBNull(reg("tf15_hdb")) Then
                _tf15_hdb = reg("tf15_hdb")
            End If
            If Not IsDBNull(reg("tm15_hdb")) Then
                _tm15_hdb = reg("tm15_hdb")
            End If
            ' The film block starts here.
            If Not IsDBNull(reg("tf01_film")) Then
                _tf01_film = reg("tf01_film")
            End If
            If Not IsDBNull(reg("tm01_film")) Then
                _tm01_film = reg("tm01_film")
            End If
            If Not IsDBNull(reg("tf02_film")) Then
                _tf02_film = reg("tf02_film")
            End If
            If Not IsDBNull(reg("tm02_film")) Then
                _tm02_film = reg("tm02_film")
            End If
            If Not IsDBNull(reg("tf03_film")) Then
                _tf03_film = reg("tf03_film")
            End If
            If Not IsDBNull(reg("tm03_film")) Then
                _tm03_film = reg("tm03_film")
            End If
            If Not IsDBNull(reg("tf04_film")) Then
                _tf04_film = reg("tf04_film")
            End If
            If Not IsDBNull(reg("tm04_film")) Then
                _tm04_film = reg("tm04_film")
            End If
            If Not IsDBNull(reg("tf05_film")) Then
                _tf05_film = reg("tf05_film")
            End If
            If Not IsDBNull(reg("tm05_film")) Then
                _tm05_film = reg("tm05_film")
            End If
            If Not IsDBNull(reg("tf06_film")) Then
                _tf06_film = reg("tf06_film")
            End If
            If Not IsDBNull(reg("tm06_film")) Then
                _tm06_film = reg("tm06_film")
            End If
            If Not IsDBNull(reg("tf07_film")) Then
                _tf07_film = reg("tf07_film")
            End If
            If Not IsDBNull(reg("tm07_film")) Then
                _tm07_film = reg("tm07_film")
            End If
            If Not IsDBNull(reg("tf08_film")) Then
                _tf08_film = reg("tf08_film")
            End If
            If Not IsDBNull(reg("tm08_film")) Then
                _tm08_film = reg("tm08_film")
            End If
            If Not IsDBNull(reg("tf09_film")) Then
                _tf09_film = reg("tf09_film")
            End If
            If Not IsDBNull(reg("tm09_film")) Then
                _tm09_film = reg("tm09_film")
            End If
            If Not IsDBNull(reg("tf10_film")) Then
                _tf10_film = reg("tf10_film")
            End If
            If Not IsDBNull(reg("tm10_film")) Then
                _tm10_film = reg("tm10_film")
            End If
            If Not IsDBNull(reg("tf11_film")) Then
                _tf11_film = reg("tf11_film")
            End If
            If Not IsDBNull(reg("tm11_film")) Then
                _tm11_film = reg("tm11_film")
            End If
            If Not IsDBNull(reg("tf12_film")) Then
                _tf12_film = reg("tf12_film")
            End If
            If Not IsDBNull(reg("tm12_film")) Then
                _tm12_film = reg("tm12_film")
            End If
            If Not IsDBNull(reg("tf13_film")) Then
                _tf13_film = reg("tf13_film")
            End If
            If Not IsDBNull(reg("tm13_film")) Then
                _tm13_film = reg("tm13_film")
            End If
            If Not IsDBNull(reg("tf14_film")) Then
                _tf14_film = reg("tf14_film")
            End If
            If Not IsDBNull(reg("tm14_film")) Then
                _tm14_film = reg("tm14_film")
            End If
            If Not IsDBNull(reg("tf15_film")) Then
                _tf15_film = reg("tf15_film")
            End If
            If Not IsDBNull(reg("tm15_film")) Then
                _tm15_film = reg("tm15_film")
            End If
            ' The fea block starts here, the last block read.
            If Not IsDBNull(reg("tf01_fea")) Then
                _tf01_fea = reg("tf01_fea")
            End If
            If Not IsDBNull(reg("tm01_fea")) Then
                _tm01_fea = reg("tm01_fea")
            End If
            If Not IsDBNull(reg("tf02_fea")) Then
                _tf02_fea = reg("tf02_fea")
            End If
            If Not IsDBNull(reg("tm02_fea")) Then
                _tm02_fea = reg("tm02_fea")
            End If
            If Not IsDBNull(reg("tf03_fea")) Then
                _tf03_fea = reg("tf03_fea")
            End If
            If Not IsDBNull(reg("tm03_fea")) Then
                _tm03_fea = reg("tm03_fea")
            End If
            If Not IsDBNull(reg("tf04_fea")) Then
                _tf04_fea = reg("tf04_fea")
            End If
            If Not IsDBNull(reg("tm04_fea")) Then
                _tm04_fea = reg("tm04_fea")
            End If
            If Not IsDBNull(reg("tf05_fea")) Then
                _tf05_fea = reg("tf05_fea")
            End If
            If Not IsDBNull(reg("tm05_fea")) Then
                _tm05_fea = reg("tm05_fea")
            End If
            If Not IsDBNull(reg("tf06_fea")) Then
                _tf06_fea = reg("tf06_fea")
            End If
            If Not IsDBNull(reg("tm06_fea")) Then
                _tm06_fea = reg("tm06_fea")
            End If
            If Not IsDBNull(reg("tf07_fea")) Then
                _tf07_fea = reg("tf07_fea")
            End If
            If Not IsDBNull(reg("tm07_fea")) Then
                _tm07_fea = reg("tm07_fea")
            End If
            If Not IsDBNull(reg("tf08_fea")) Then
                _tf08_fea = reg("tf08_fea")
            End If
            If Not IsDBNull(reg("tm08_fea")) Then
                _tm08_fea = reg("tm08_fea")
            End If
            If Not IsDBNull(reg("tf09_fea")) Then
                _tf09_fea = reg("tf09_fea")
            End If
            If Not IsDBNull(reg("tm09_fea")) Then
                _tm09_fea = reg("tm09_fea")
            End If
            If Not IsDBNull(reg("tf10_fea")) Then
                _tf10_fea = reg("tf10_fea")
            End If
            If Not IsDBNull(reg("tm10_fea")) Then
                _tm10_fea = reg("tm10_fea")
            End If
            If Not IsDBNull(reg("tf11_fea")) Then
                _tf11_fea = reg("tf11_fea")
            End If
            If Not IsDBNull(reg("tm11_fea")) Then
                _tm11_fea = reg("tm11_fea")
            End If
            If Not IsDBNull(reg("tf12_fea")) Then
                _tf12_fea = reg("tf12_fea")
            End If
            If Not IsDBNull(reg("tm12_fea")) Then
                _tm12_fea = reg("tm12_fea")
            End If
            If Not IsDBNull(reg("tf13_fea")) Then
                _tf13_fea = reg("tf13_fea")
            End If
            If Not IsDBNull(reg("tm13_fea")) Then
                _tm13_fea = reg("tm13_fea")
            End If
            If Not IsDBNull(reg("tf14_fea")) Then
                _tf14_fea = reg("tf14_fea")
            End If
            If Not IsDBNull(reg("tm14_fea")) Then
                _tm14_fea = reg("tm14_fea")
            End If
            If Not IsDBNull(reg("tf15_fea")) Then
                _tf15_fea = reg("tf15_fea")
            End If
            If Not IsDBNull(reg("tm15_fea")) Then
                ' After this copy, every column that Grabar writes has been offered to its field,
                ' along with version.
                _tm15_fea = reg("tm15_fea")
            End If
            ' Both the flag and the return value are set only after every column has been copied.
            ' An exception while copying leaves them unchanged.
            _isondatabase = True
            ' Assigning to the function name sets the return value. Execution continues to the
            ' Close below.
            Leer = True
        Else
            ' An empty table leaves every field untouched rather than clearing it.
            _isondatabase = False
            ' A False result lets callers tell an empty table from a loaded one. The fields keep
            ' their earlier values either way.
            Leer = False

        End If

        ' Reached on both branches, so a second Leer on the same instance starts with a fresh
        ' reader.
        reg.Close()

    End Function
    ''' <summary>
    ''' Saves only corre_liberacion and leaves every other column alone. It can run without loading
    ''' the rest of the record first.
    ''' </summary>
    Public Function GrabarFolio() As Boolean

        ' sql is built in two steps and sent once.
        Dim sql As String


        ' The leading and trailing spaces keep the keywords apart when the SET text is appended.
        sql = " UPDATE DalraLio.dbo.Parametros "
        ' There is no leading "0" here, unlike in Grabar, so _corre_liberacion must be non-empty
        ' or the statement ends at "=". For example, "125" gives "SET corre_liberacion = 125", and
        ' a non-numeric value such as "A12" is sent quoted as 'A12'.
        sql = sql & " SET   corre_liberacion = " & NumeroSql(_corre_liberacion)

        ' This applies to every row in the table, because there is no WHERE.
        _bd.EjecutarSQL(sql, False, True)
        ' The flag is set only after EjecutarSQL returns. There is no Try here, so if the call
        ' throws, the flag keeps its earlier value and the exception reaches the caller.
        _isondatabase = True
        ' True is returned whenever EjecutarSQL returns without throwing. The number of rows
        ' changed is not checked here.
        Return True

    End Function

    ''' <summary>
    ''' Writes every loaded field except _version back in one UPDATE. Call Leer first, or set every
    ''' field from cierre_map on, because those fields are dereferenced with ToString.
    ''' </summary>
    Public Function Grabar() As Boolean

        ' sql grows by one assignment per field, 205 in all, and is sent once at the end.
        Dim sql As String


        ' There is no WHERE clause, so every row gets the same values. This relies on the table
        ' holding a single settings row.
        sql = " UPDATE DalraLio.dbo.Parametros "
        ' These early fields have a literal "0" in front of their value, so an empty or Nothing
        ' value writes 0. NumeroSql returns such a value unchanged, and & treats Nothing as "". A
        ' number keeps its value: "7" is sent as 07, and "-2" is sent as 0-2, which SQL Server
        ' evaluates to -2.
        sql = sql & " SET   mes = 0" & NumeroSql(_mes)
        ' año is the second assignment. Like mes it gets "0" in front, so "1" becomes 01.
        sql = sql & "       ,año = 0" & NumeroSql(_año)
        ' coninventario, for example "1", goes out as 01. Nothing goes out as 0.
        sql = sql & "       ,coninventario = 0" & NumeroSql(_coninventario)
        ' valida_oc uses the same "0" prefix and gets no comma swap.
        sql = sql & "       ,valida_oc = 0" & NumeroSql(_valida_oc)
        ' corre_notapedido is written here and nowhere else in this class.
        sql = sql & "       ,corre_notapedido = 0" & NumeroSql(_corre_notapedido)

        ' corre_cotizacion is written behind "0", so "340" becomes 0340, worth 340.
        sql = sql & "       ,corre_cotizacion = 0" & NumeroSql(_corre_cotizacion)
        ' corre_liberacion is also written here, so a full Grabar overwrites any value that
        ' GrabarFolio saved after this instance was loaded.
        sql = sql & "       ,corre_liberacion = 0" & NumeroSql(_corre_liberacion)

        ' If NumeroSql quotes the text, the result is 0 followed by a quoted literal. Grabar
        ' therefore needs modifica_fecha to hold numeric text or nothing.
        sql = sql & "       ,modifica_fecha = 0" & NumeroSql(_modifica_fecha)
        ' anulacion has the same rule: numeric text or empty, with empty becoming 0.
        sql = sql & "       ,anulacion = 0" & NumeroSql(_anulacion)

        ' valida_cotizacion is the last early field without ToString. A Nothing value here is
        ' written as 0.
        sql = sql & "       ,valida_cotizacion = 0" & NumeroSql(_valida_cotizacion)
        ' interes_cotizacion is the only early field with the comma swap. A rate read under a
        ' comma culture as "1,5" is sent as 01.5, which SQL Server reads as 1.5. It also has
        ' ToString called on it, so it must not be Nothing.
        sql = sql & "       ,interes_cotizacion = 0" & NumeroSql(_interes_cotizacion.ToString.Replace(",", "."))


        ' From here on there is no "0" prefix, so each field must be non-empty or the SET list
        ' would read "cierre_map = ," and the statement fails. The Replace turns "0,35" into
        ' "0.35", so NumeroSql accepts it as a number and SQL Server reads the dot as the decimal
        ' point. Text that still does not parse, such as "1.234,5", becomes "1.234.5" and is sent
        ' quoted. The tab characters inside the column text are plain whitespace to SQL Server.
        sql = sql & "       ,cierre_map	 = " & NumeroSql(_cierre_map.ToString.Replace(",", "."))
        ' For example, "0,5" becomes "0.5", passes TryParse and is sent as 0.5.
        sql = sql & "       ,materiales_insumos	 = " & NumeroSql(_materiales_insumos.ToString.Replace(",", "."))
        ' cliche text that is not numeric, such as "a'b", goes out quoted as 'a''b'.
        sql = sql & "       ,cliche	 = " & NumeroSql(_cliche.ToString.Replace(",", "."))
        ' Numeric text such as "12" passes through NumeroSql unchanged and is sent as 12.
        sql = sql & "       ,conos = " & NumeroSql(_conos.ToString.Replace(",", "."))
        ' Ink and solvent rates, in the same suffix order as the fields: map, selderix, hdb, film,
        ' fea.
        sql = sql & "       ,tintap_map	 = " & NumeroSql(_tintap_map.ToString.Replace(",", "."))
        ' Each rate assignment calls ToString first, so the first Nothing among them throws before
        ' EjecutarSQL runs and nothing is written.
        sql = sql & "       ,tintap_selderix	 = " & NumeroSql(_tintap_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tintap_hdb	 = " & NumeroSql(_tintap_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tintap_film	 = " & NumeroSql(_tintap_film.ToString.Replace(",", "."))
        sql = sql & "       ,tintap_fea	 = " & NumeroSql(_tintap_fea.ToString.Replace(",", "."))
        ' The solventep rates start here, in the same suffix order as tintap.
        sql = sql & "       ,solventep_map	 = " & NumeroSql(_solventep_map.ToString.Replace(",", "."))
        sql = sql & "       ,solventep_selderix	 = " & NumeroSql(_solventep_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,solventep_hdb	 = " & NumeroSql(_solventep_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,solventep_film	 = " & NumeroSql(_solventep_film.ToString.Replace(",", "."))
        sql = sql & "       ,solventep_fea	 = " & NumeroSql(_solventep_fea.ToString.Replace(",", "."))
        ' The tintad rates start here.
        sql = sql & "       ,tintad_map	 = " & NumeroSql(_tintad_map.ToString.Replace(",", "."))
        sql = sql & "       ,tintad_selderix	 = " & NumeroSql(_tintad_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tintad_hdb	 = " & NumeroSql(_tintad_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tintad_film	 = " & NumeroSql(_tintad_film.ToString.Replace(",", "."))
        sql = sql & "       ,tintad_fea	 = " & NumeroSql(_tintad_fea.ToString.Replace(",", "."))
        ' The solvented rates start here, the last rate group.
        sql = sql & "       ,solvented_map	 = " & NumeroSql(_solvented_map.ToString.Replace(",", "."))
        sql = sql & "       ,solvented_selderix	 = " & NumeroSql(_solvented_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,solvented_hdb	 = " & NumeroSql(_solvented_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,solvented_film	 = " & NumeroSql(_solvented_film.ToString.Replace(",", "."))
        sql = sql & "       ,solvented_fea	 = " & NumeroSql(_solvented_fea.ToString.Replace(",", "."))
        ' Stage costs, using the same comma swap and non-empty rule as the rates.
        sql = sql & "       ,extrusion_map	 = " & NumeroSql(_extrusion_map.ToString.Replace(",", "."))
        ' Stage cost example: "12,5" read under a comma culture becomes "12.5" and is sent as
        ' 12.5.
        sql = sql & "       ,extrusion_selderix	 = " & NumeroSql(_extrusion_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,extrusion_hdb	 = " & NumeroSql(_extrusion_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,extrusion_film	 = " & NumeroSql(_extrusion_film.ToString.Replace(",", "."))
        sql = sql & "       ,extrusion_fea	 = " & NumeroSql(_extrusion_fea.ToString.Replace(",", "."))
        ' The impresion costs start here.
        sql = sql & "       ,impresion_map	 = " & NumeroSql(_impresion_map.ToString.Replace(",", "."))
        sql = sql & "       ,impresion_selderix	 = " & NumeroSql(_impresion_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,impresion_hdb	 = " & NumeroSql(_impresion_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,impresion_film	 = " & NumeroSql(_impresion_film.ToString.Replace(",", "."))
        sql = sql & "       ,impresion_fea	 = " & NumeroSql(_impresion_fea.ToString.Replace(",", "."))
        ' The sellado costs start here.
        sql = sql & "       ,sellado_map	 = " & NumeroSql(_sellado_map.ToString.Replace(",", "."))
        sql = sql & "       ,sellado_selderix	 = " & NumeroSql(_sellado_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,sellado_hdb	 = " & NumeroSql(_sellado_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,sellado_film	 = " & NumeroSql(_sellado_film.ToString.Replace(",", "."))
        sql = sql & "       ,sellado_fea	 = " & NumeroSql(_sellado_fea.ToString.Replace(",", "."))
        ' The corte costs start here. The tf/tm blocks follow.
        sql = sql & "       ,corte_map	 = " & NumeroSql(_corte_map.ToString.Replace(",", "."))
        sql = sql & "       ,corte_selderix	 = " & NumeroSql(_corte_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,corte_hdb	 = " & NumeroSql(_corte_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,corte_film	 = " & NumeroSql(_corte_film.ToString.Replace(",", "."))
        sql = sql & "       ,corte_fea	 = " & NumeroSql(_corte_fea.ToString.Replace(",", "."))
        ' The tf/tm pairs for _map. Each suffix block has 30 assignments, pairs 01 to 15 with tf
        ' first, matching the field list.
        sql = sql & "       ,tf01_map = " & NumeroSql(_tf01_map.ToString.Replace(",", "."))
        ' tm01_map follows its tf partner. Both use the swap and have no prefix, so both must be
        ' non-empty.
        sql = sql & "       ,tm01_map = " & NumeroSql(_tm01_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf02_map = " & NumeroSql(_tf02_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm02_map = " & NumeroSql(_tm02_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf03_map = " & NumeroSql(_tf03_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm03_map = " & NumeroSql(_tm03_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf04_map = " & NumeroSql(_tf04_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm04_map = " & NumeroSql(_tm04_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf05_map = " & NumeroSql(_tf05_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm05_map = " & NumeroSql(_tm05_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf06_map = " & NumeroSql(_tf06_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm06_map = " & NumeroSql(_tm06_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf07_map = " & NumeroSql(_tf07_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm07_map = " & NumeroSql(_tm07_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf08_map = " & NumeroSql(_tf08_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm08_map = " & NumeroSql(_tm08_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf09_map = " & NumeroSql(_tf09_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm09_map = " & NumeroSql(_tm09_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf10_map = " & NumeroSql(_tf10_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm10_map = " & NumeroSql(_tm10_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf11_map = " & NumeroSql(_tf11_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm11_map = " & NumeroSql(_tm11_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf12_map = " & NumeroSql(_tf12_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm12_map = " & NumeroSql(_tm12_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf13_map = " & NumeroSql(_tf13_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm13_map = " & NumeroSql(_tm13_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf14_map = " & NumeroSql(_tf14_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm14_map = " & NumeroSql(_tm14_map.ToString.Replace(",", "."))
        sql = sql & "       ,tf15_map = " & NumeroSql(_tf15_map.ToString.Replace(",", "."))
        sql = sql & "       ,tm15_map = " & NumeroSql(_tm15_map.ToString.Replace(",", "."))


        ' The tf/tm pairs for _selderix, in the same order as the _map block.
        sql = sql & "       ,tf01_selderix = " & NumeroSql(_tf01_selderix.ToString.Replace(",", "."))
        ' tm01_selderix comes second in the selderix block, mirroring tm01_map in the _map block.
        sql = sql & "       ,tm01_selderix = " & NumeroSql(_tm01_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf02_selderix = " & NumeroSql(_tf02_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm02_selderix = " & NumeroSql(_tm02_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf03_selderix = " & NumeroSql(_tf03_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm03_selderix = " & NumeroSql(_tm03_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf04_selderix = " & NumeroSql(_tf04_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm04_selderix = " & NumeroSql(_tm04_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf05_selderix = " & NumeroSql(_tf05_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm05_selderix = " & NumeroSql(_tm05_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf06_selderix = " & NumeroSql(_tf06_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm06_selderix = " & NumeroSql(_tm06_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf07_selderix = " & NumeroSql(_tf07_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm07_selderix = " & NumeroSql(_tm07_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf08_selderix = " & NumeroSql(_tf08_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm08_selderix = " & NumeroSql(_tm08_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf09_selderix = " & NumeroSql(_tf09_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm09_selderix = " & NumeroSql(_tm09_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf10_selderix = " & NumeroSql(_tf10_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm10_selderix = " & NumeroSql(_tm10_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf11_selderix = " & NumeroSql(_tf11_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm11_selderix = " & NumeroSql(_tm11_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf12_selderix = " & NumeroSql(_tf12_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm12_selderix = " & NumeroSql(_tm12_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf13_selderix = " & NumeroSql(_tf13_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm13_selderix = " & NumeroSql(_tm13_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf14_selderix = " & NumeroSql(_tf14_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm14_selderix = " & NumeroSql(_tm14_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tf15_selderix = " & NumeroSql(_tf15_selderix.ToString.Replace(",", "."))
        sql = sql & "       ,tm15_selderix = " & NumeroSql(_tm15_selderix.ToString.Replace(",", "."))


        ' The tf/tm pairs for _hdb, in the same order as the _map block.
        sql = sql & "       ,tf01_hdb = " & NumeroSql(_tf01_hdb.ToString.Replace(",", "."))
        ' tm01_hdb comes second in the hdb block.
        sql = sql & "       ,tm01_hdb = " & NumeroSql(_tm01_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf02_hdb = " & NumeroSql(_tf02_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm02_hdb = " & NumeroSql(_tm02_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf03_hdb = " & NumeroSql(_tf03_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm03_hdb = " & NumeroSql(_tm03_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf04_hdb = " & NumeroSql(_tf04_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm04_hdb = " & NumeroSql(_tm04_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf05_hdb = " & NumeroSql(_tf05_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm05_hdb = " & NumeroSql(_tm05_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf06_hdb = " & NumeroSql(_tf06_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm06_hdb = " & NumeroSql(_tm06_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf07_hdb = " & NumeroSql(_tf07_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm07_hdb = " & NumeroSql(_tm07_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf08_hdb = " & NumeroSql(_tf08_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm08_hdb = " & NumeroSql(_tm08_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf09_hdb = " & NumeroSql(_tf09_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm09_hdb = " & NumeroSql(_tm09_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf10_hdb = " & NumeroSql(_tf10_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm10_hdb = " & NumeroSql(_tm10_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf11_hdb = " & NumeroSql(_tf11_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm11_hdb = " & NumeroSql(_tm11_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf12_hdb = " & NumeroSql(_tf12_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm12_hdb = " & NumeroSql(_tm12_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf13_hdb = " & NumeroSql(_tf13_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm13_hdb = " & NumeroSql(_tm13_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf14_hdb = " & NumeroSql(_tf14_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm14_hdb = " & NumeroSql(_tm14_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tf15_hdb = " & NumeroSql(_tf15_hdb.ToString.Replace(",", "."))
        sql = sql & "       ,tm15_hdb = " & NumeroSql(_tm15_hdb.ToString.Replace(",", "."))


        ' The tf/tm pairs for _film, in the same order as the _map block.
        sql = sql & "       ,tf01_film = " & NumeroSql(_tf01_film.ToString.Replace(",", "."))
        ' tm01_film comes second in the film block.
        sql = sql & "       ,tm01_film = " & NumeroSql(_tm01_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf02_film = " & NumeroSql(_tf02_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm02_film = " & NumeroSql(_tm02_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf03_film = " & NumeroSql(_tf03_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm03_film = " & NumeroSql(_tm03_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf04_film = " & NumeroSql(_tf04_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm04_film = " & NumeroSql(_tm04_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf05_film = " & NumeroSql(_tf05_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm05_film = " & NumeroSql(_tm05_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf06_film = " & NumeroSql(_tf06_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm06_film = " & NumeroSql(_tm06_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf07_film = " & NumeroSql(_tf07_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm07_film = " & NumeroSql(_tm07_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf08_film = " & NumeroSql(_tf08_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm08_film = " & NumeroSql(_tm08_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf09_film = " & NumeroSql(_tf09_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm09_film = " & NumeroSql(_tm09_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf10_film = " & NumeroSql(_tf10_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm10_film = " & NumeroSql(_tm10_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf11_film = " & NumeroSql(_tf11_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm11_film = " & NumeroSql(_tm11_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf12_film = " & NumeroSql(_tf12_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm12_film = " & NumeroSql(_tm12_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf13_film = " & NumeroSql(_tf13_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm13_film = " & NumeroSql(_tm13_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf14_film = " & NumeroSql(_tf14_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm14_film = " & NumeroSql(_tm14_film.ToString.Replace(",", "."))
        sql = sql & "       ,tf15_film = " & NumeroSql(_tf15_film.ToString.Replace(",", "."))
        sql = sql & "       ,tm15_film = " & NumeroSql(_tm15_film.ToString.Replace(",", "."))


        ' The tf/tm pairs for _fea, in the same order as the _map block. The last assignment has
        ' no trailing comma, so any new column added after it must start with a comma.
        sql = sql & "       ,tf01_fea = " & NumeroSql(_tf01_fea.ToString.Replace(",", "."))
        ' tm01_fea comes second in the fea block.
        sql = sql & "       ,tm01_fea = " & NumeroSql(_tm01_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf02_fea = " & NumeroSql(_tf02_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm02_fea = " & NumeroSql(_tm02_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf03_fea = " & NumeroSql(_tf03_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm03_fea = " & NumeroSql(_tm03_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf04_fea = " & NumeroSql(_tf04_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm04_fea = " & NumeroSql(_tm04_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf05_fea = " & NumeroSql(_tf05_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm05_fea = " & NumeroSql(_tm05_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf06_fea = " & NumeroSql(_tf06_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm06_fea = " & NumeroSql(_tm06_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf07_fea = " & NumeroSql(_tf07_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm07_fea = " & NumeroSql(_tm07_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf08_fea = " & NumeroSql(_tf08_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm08_fea = " & NumeroSql(_tm08_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf09_fea = " & NumeroSql(_tf09_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm09_fea = " & NumeroSql(_tm09_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf10_fea = " & NumeroSql(_tf10_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm10_fea = " & NumeroSql(_tm10_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf11_fea = " & NumeroSql(_tf11_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm11_fea = " & NumeroSql(_tm11_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf12_fea = " & NumeroSql(_tf12_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm12_fea = " & NumeroSql(_tm12_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf13_fea = " & NumeroSql(_tf13_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm13_fea = " & NumeroSql(_tm13_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf14_fea = " & NumeroSql(_tf14_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tm14_fea = " & NumeroSql(_tm14_fea.ToString.Replace(",", "."))
        sql = sql & "       ,tf15_fea = " & NumeroSql(_tf15_fea.ToString.Replace(",", "."))
        ' Every assignment starts with its own comma except mes on the SET line. Assignments can
        ' therefore be added, removed or reordered freely as long as mes stays first.
        sql = sql & "       ,tm15_fea = " & NumeroSql(_tm15_fea.ToString.Replace(",", "."))


        ' The whole record is a single UPDATE statement, so SQL Server applies all of the columns
        ' or none of them.
        _bd.EjecutarSQL(sql, False, True)

        ' Set as soon as EjecutarSQL returns without throwing. The rows actually changed are not
        ' checked here.
        _isondatabase = True
        ' This method has no path that returns False. A failure shows up only as an exception,
        ' either from a ToString on Nothing or from EjecutarSQL.
        Return True

    End Function

    ''' <summary>
    ''' Turns a value into SQL literal text. Numbers pass through unchanged, and anything else
    ''' becomes a quoted string.
    ''' </summary>
    Private Shared Function NumeroSql(ByVal valor As String) As String
        Dim numero As Decimal
        ' NumberStyles.Float allows surrounding spaces, a leading sign, a dot as the decimal point
        ' and an exponent, but not thousands separators. InvariantCulture fixes the dot as the
        ' separator whatever the machine culture. So "12.5", " -3 " and "1E3" all pass. A value
        ' outside Decimal's range, such as "1E40", fails TryParse and is sent quoted. Nothing and
        ' "" are returned as they are, and the caller decides what that produces.
        If String.IsNullOrEmpty(valor) OrElse Decimal.TryParse(valor, NumberStyles.Float, CultureInfo.InvariantCulture, numero) Then
            ' The original text is returned, not the parsed Decimal, so the literal keeps its
            ' digits exactly: "0.50" stays "0.50".
            Return valor
        End If
        ' Every other value becomes a string literal with its single quotes doubled. For example,
        ' ab'c becomes 'ab''c', and "12,5" passed without the comma swap becomes '12,5'.
        Return "'" & valor.Replace("'", "''") & "'"
    End Function

End Class
