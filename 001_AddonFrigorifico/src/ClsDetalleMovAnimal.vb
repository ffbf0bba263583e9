' Holds one detail row of an animal movement (weights, document links, slaughter data) and moves
' it to and from SQL Server tables, mainly addFrigMovAnimalDetalle and addFrigOrdenFaenamiento.
' Callers fill the properties first and then call a method, which builds its SQL from the current
' field values, opens its own SqlConnection from StrCon and disposes it before returning. The
' slaughter-order flow runs through ObtenerCorrelativoOrden for the next number, GuardarOrdenFaena
' for the order header, ActualizarOrdenFaena to tie each detail row to that order,
' LeerDetalleOrdenFaena to list rows still unweighed, and GrabarPesaje to store their weights.
' Except Ds_Plantilla, the methods catch errors, show them with MsgBox and return an empty table,
' False or 0 instead of throwing.
Imports System.Data
Imports System.Data.SqlClient

Public Class ClsDetalleMovAnimal
#Region "****************** VARIABLES ********************"
    ''' <summary>
    ''' Value of idcorrelativo, the header key that LeerDetalle filters on and that
    ''' ActualizarOrdenFaena pairs with _linea to pick one row.
    ''' </summary>
    Private _ID As Long
    Private _linea As Int32
    Private _tipoAnimal As Int32
    Private _codigoInicial As String
    ''' <summary>
    ''' Weights are kept as text; only GrabarPesaje parses them, and only the left and right sides,
    ''' recomputing the total itself.
    ''' </summary>
    Private _kgsInicial As String
    Private _precioInicial As String
    Private _totalInicial As String
    Private _codigoInterno As String
    Private _kgsIzquierdo As String
    Private _kgsDerecho As String
    Private _kgsTotal As String
    Private _categoria As Int32
    Private _tipoDocIzquierdo As Int32
    Private _docIzquierdo As Long
    Private _tipoDocDerecho As Int32
    Private _docDerecho As Long
    Private _tipoDocTotal As Int32
    Private _docTotal As Long
    Private _tipoSaneamiento As Int32
    Private _docSaneamiento As Long
    Private _saneamiento As Int32
    Private _decomiso As Int32
    Private _obsIngreso As String
    Private _obsProceso As String
    Private _certificacion As String
    Private _clase As Int32
    ''' <summary>
    ''' Links a detail row to a slaughter order; 0 or NULL in the table marks a row not yet assigned
    ''' to any order.
    ''' </summary>
    Private _numeroFaena As Int32
    Private _fechaFaena As String
    Private _loging As String
    Private _fecing As String
    Private _logmod As String
    Private _fecmod As String

    'Ordenes de Faenamiento
    Private _numeroOrden As Int32 = 0
    Private _fechaOrden As String

    'variables generales
    Private _bd As BD
    Private _isondatabase As Boolean
#End Region 'Fin Variables

#Region "Métodos Get & Set"
    Public Property ID() As Long
        Get
            Return _ID
        End Get
        Set(ByVal Value As Long)
            _ID = Value
        End Set
    End Property
    Public Property Linea() As Int32
        Get
            Return _linea
        End Get
        Set(ByVal Value As Int32)
            _linea = Value
        End Set
    End Property
    Public Property TipoAnimal() As Int32
        Get
            Return _tipoAnimal
        End Get
        Set(ByVal Value As Int32)
            _tipoAnimal = Value
        End Set
    End Property
    Public Property CodigoInicial() As String
        Get
            Return _codigoInicial
        End Get
        Set(ByVal Value As String)
            _codigoInicial = Value
        End Set
    End Property
    Public Property KgsInicial() As String
        Get
            Return _kgsInicial
        End Get
        Set(ByVal Value As String)
            _kgsInicial = Value
        End Set
    End Property
    Public Property PrecioInicial() As String
        Get
            Return _precioInicial
        End Get
        Set(ByVal Value As String)
            _precioInicial = Value
        End Set
    End Property
    Public Property TotalInicial() As String
        Get
            Return _totalInicial
        End Get
        Set(ByVal Value As String)
            _totalInicial = Value
        End Set
    End Property
    Public Property CodigoInterno() As String
        Get
            Return _codigoInterno
        End Get
        Set(ByVal Value As String)
            _codigoInterno = Value
        End Set
    End Property
    Public Property KgsIzquierdo() As String
        Get
            Return _kgsIzquierdo
        End Get
        Set(ByVal Value As String)
            _kgsIzquierdo = Value
        End Set
    End Property
    Public Property KgsDerecho() As String
        Get
            Return _kgsDerecho
        End Get
        Set(ByVal Value As String)
            _kgsDerecho = Value
        End Set
    End Property
    Public Property KgsTotal() As String
        Get
            Return _kgsTotal
        End Get
        Set(ByVal Value As String)
            _kgsTotal = Value
        End Set
    End Property
    Public Property Categoria() As Int32
        Get
            Return _categoria
        End Get
        Set(ByVal Value As Int32)
            _categoria = Value
        End Set
    End Property
    Public Property TipoDocIzquierdo() As Int32
        Get
            Return _tipoDocIzquierdo
        End Get
        Set(ByVal Value As Int32)
            _tipoDocIzquierdo = Value
        End Set
    End Property
    Public Property DocIzquierdo() As Long
        Get
            Return _docIzquierdo
        End Get
        Set(ByVal Value As Long)
            _docIzquierdo = Value
        End Set
    End Property
    Public Property TipoDocDerecho() As Int32
        Get
            Return _tipoDocDerecho
        End Get
        Set(ByVal Value As Int32)
            _tipoDocDerecho = Value
        End Set
    End Property
    Public Property DocDerecho() As Long
        Get
            Return _docDerecho
        End Get
        Set(ByVal Value As Long)
            _docDerecho = Value
        End Set
    End Property
    Public Property TipoDocTotal() As Int32
        Get
            Return _tipoDocTotal
        End Get
        Set(ByVal Value As Int32)
            _tipoDocTotal = Value
        End Set
    End Property
    Public Property DocTotal() As Long
        Get
            Return _docTotal
        End Get
        Set(ByVal Value As Long)
            _docTotal = Value
        End Set
    End Property
    Public Property TipoSaneamiento() As Int32
        Get
            Return _tipoSaneamiento
        End Get
        Set(ByVal Value As Int32)
            _tipoSaneamiento = Value
        End Set
    End Property
    Public Property DocSaneamiento() As Long
        Get
            Return _docSaneamiento
        End Get
        Set(ByVal Value As Long)
            _docSaneamiento = Value
        End Set
    End Property
    Public Property Saneamiento() As Int32
        Get
            Return _saneamiento
        End Get
        Set(ByVal Value As Int32)
            _saneamiento = Value
        End Set
    End Property
    Public Property Decomiso() As Int32
        Get
            Return _decomiso
        End Get
        Set(ByVal Value As Int32)
            _decomiso = Value
        End Set
    End Property
    Public Property ObsIngreso() As String
        Get
            Return _obsIngreso
        End Get
        Set(ByVal Value As String)
            _obsIngreso = Value
        End Set
    End Property
    Public Property ObsProceso() As String
        Get
            Return _obsProceso
        End Get
        Set(ByVal Value As String)
            _obsProceso = Value
        End Set
    End Property
    Public Property Certificacion() As String
        Get
            Return _certificacion
        End Get
        Set(ByVal Value As String)
            _certificacion = Value
        End Set
    End Property
    Public Property Clase() As Int32
        Get
            Return _clase
        End Get
        Set(ByVal Value As Int32)
            _clase = Value
        End Set
    End Property
    Public Property FechaFaena() As String
        Get
            Return _fechaFaena
        End Get
        Set(ByVal Value As String)
            _fechaFaena = Value
        End Set
    End Property
    Public Property Loging() As String
        Get
            Return _loging
        End Get
        Set(ByVal Value As String)
            _loging = Value
        End Set
    End Property
    Public Property Fecing() As String
        Get
            Return _fecing
        End Get
        Set(ByVal Value As String)
            _fecing = Value
        End Set
    End Property
    Public Property Logmod() As String
        Get
            Return _logmod
        End Get
        Set(ByVal Value As String)
            _logmod = Value
        End Set
    End Property
    Public Property Fecmod() As String
        Get
            Return _fecmod
        End Get
        Set(ByVal Value As String)
            _fecmod = Value
        End Set
    End Property
    'Ordenes de Faenamiento
    Public Property NumeroOrden() As Int32
        Get
            Return _numeroOrden
        End Get
        Set(ByVal Value As Int32)
            _numeroOrden = Value
        End Set
    End Property
    Public Property FechaOrden() As String
        Get
            Return _fechaOrden
        End Get
        Set(ByVal Value As String)
            _fechaOrden = Value
        End Set
    End Property
    Public Property NumeroFaena() As Int32
        Get
            Return _numeroFaena
        End Get
        Set(ByVal Value As Int32)
            _numeroFaena = Value
        End Set
    End Property
#End Region

#Region "Metodos Encabezado"
    ''' <summary>
    ''' Builds _bd from the connection string; the query methods below do not go through _bd but
    ''' open their own connection from StrCon.
    ''' </summary>
    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    ''' <summary>
    ''' Returns every column of the detail rows whose idcorrelativo equals _ID, so ID must be set
    ''' first. A failure and a movement with no rows both give an empty table, which callers cannot
    ''' tell apart.
    ''' </summary>
    Public Function LeerDetalle() As System.Data.DataTable
        Try
            Dim sql As String
            Dim dt As New DataTable

            sql = " SELECT * FROM addFrigMovAnimalDetalle D "
            sql += " WHERE D.idcorrelativo = " & _ID

            Using cn As New SqlConnection(StrCon)
                cn.Open()
                Using da As New SqlDataAdapter(sql, cn)
                    da.Fill(dt)
                    cn.Close()
                End Using
            End Using

            Return dt
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Return New DataTable
        End Try
    End Function    'Leer Detalle
    ''' <summary>
    ''' Lists the rows assigned to order _numeroFaena whose left and right weights are both 0,
    ''' sorted by codigointerno. Rows with NULL weights do not match, since NULL = 0 is not true in
    ''' SQL.
    ''' </summary>
    Public Function LeerDetalleOrdenFaena() As System.Data.DataTable
        Try
            Dim sql As String
            Dim dt As New DataTable

            sql = " SELECT * FROM addFrigMovAnimalDetalle D"
            sql += " WHERE D.numeroFaena = '" & _numeroFaena & "'"
            sql += " AND D.kgsizquierdo = 0"
            sql += " AND D.kgsderecho = 0"
            sql += " ORDER BY codigointerno ASC"

            Using cn As New SqlConnection(StrCon)
                cn.Open()
                Using da As New SqlDataAdapter(sql, cn)
                    da.Fill(dt)
                    cn.Close()
                End Using
            End Using

            Return dt
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Return New DataTable
        End Try
    End Function 'Obtener Animales Ordenes de Faenamiento
    ''' <summary>
    ''' Feeds the order-assignment grid. The computed 'check' column is 'True' for rows already in
    ''' an order and 'False' otherwise. The left joins keep detail rows that have no header or
    ''' customer, with rut and nomcte left NULL.
    ''' </summary>
    Public Function LeerDetalleFaenamiento(ByVal tipoAnimal As Integer, Optional ByVal idOrden As Integer = 0) As System.Data.DataTable
        Try
            Dim dt As New DataTable
            Dim sql As String

            sql = " SELECT "
            sql += " CASE "
            sql += " WHEN D.numeroFaena = 0 OR D.numeroFaena IS NULL THEN 'False' "
            sql += " ELSE 'True' "
            sql += " END AS 'check' "
            sql += " ,D.idcorrelativo "
            sql += " ,D.fechafaena "
            sql += " ,D.linea "
            sql += " ,E.rut "
            sql += " ,C.nomcte "
            sql += " ,D.tipoanimal "
            sql += " ,D.codigointerno "
            sql += " FROM addFrigMovAnimalDetalle D "
            sql += " LEFT OUTER JOIN addFrigMovAnimalEnc E ON E.correlativo = D.idcorrelativo "
            sql += " LEFT OUTER JOIN conCtacte C ON E.rut = C.rutcte"
            ' Editing an existing order: returns its own rows plus free rows (no order and no
            ' internal code), limited to the animal type of that order. The tipoAnimal argument is
            ' not used in this branch. For idOrden 5 the filter reads ((numeroFaena = '5') OR
            ' free) AND tipoanimal = (type of order 5).
            If idOrden <> 0 Then
                sql += String.Format(" WHERE ((D.numeroFaena = '{0}') ", idOrden)
                sql += " OR ((D.numeroFaena = '0' OR D.numeroFaena IS NULL) AND (D.codigointerno = '0' OR D.codigointerno IS NULL OR D.codigointerno = ''))) "
                ' The subquery must yield one value. If the order's rows hold more than one
                ' tipoanimal, SQL Server raises an error and the catch returns an empty table. If
                ' the order has no rows, the subquery gives NULL and nothing matches.
                sql += String.Format(" AND D.tipoanimal = (SELECT DISTINCT(D.tipoanimal) FROM addFrigMovAnimalDetalle D WHERE D.numeroFaena = '{0}')", idOrden)
            Else
                ' New order: only free rows of the requested tipoAnimal.
                sql += " WHERE (D.numeroFaena = '0' OR D.numeroFaena IS NULL) "
                sql += " AND (D.codigointerno = '0' OR D.codigointerno IS NULL OR D.codigointerno = '') "
                sql += " AND D.tipoanimal = " & tipoAnimal
            End If

            sql += " ORDER BY D.idcorrelativo, D.linea"

            Using cn As New SqlConnection(StrCon)
                cn.Open()
                Using da As New SqlDataAdapter(sql, cn)
                    da.Fill(dt)
                    cn.Close()
                End Using
            End Using

            Return dt
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Return New DataTable
        End Try
    End Function 'Obtener Animales para Ordenes de Faenamiento

    ''' <summary>
    ''' With nuevo True it inserts the header with _numeroOrden and all audit fields. Otherwise it
    ''' only refreshes logmod and fechmod on that order, leaving fechaOrden and loging as stored.
    ''' Nothing strings are sent as empty strings. It returns True whenever the command runs without
    ''' an exception, even if no row matched.
    ''' </summary>
    Public Function GuardarOrdenFaena(ByVal nuevo As Boolean) As Boolean
        Try
            Dim sql As String
            Dim grabado As Boolean = False
            'Nuevo
            If nuevo Then
                sql = "INSERT INTO addFrigOrdenFaenamiento ("
                sql += " numeroOrden "
                sql += " ,fechaOrden "
                sql += " ,loging "
                sql += " ,feching "
                sql += " ,logmod "
                sql += " ,fechmod) "
                sql += " VALUES ( " & _numeroOrden
                sql += " ,@fechaOrden "
                sql += " ,@loging "
                sql += " ,@fecing "
                sql += " ,@logmod "
                sql += " ,@fecmod) "
            Else 'Editar
                sql = "UPDATE addFrigOrdenFaenamiento "
                sql += " SET logmod  = @logmod "
                sql += " ,fechmod = @fecmod "
                sql += " WHERE numeroOrden = " & _numeroOrden
            End If

            Using cn As New SqlConnection(StrCon)
                cn.Open()
                Using cmd As New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@fechaOrden", If(_fechaOrden, String.Empty))
                    cmd.Parameters.AddWithValue("@loging", If(_loging, String.Empty))
                    cmd.Parameters.AddWithValue("@fecing", If(_fecing, String.Empty))
                    cmd.Parameters.AddWithValue("@logmod", If(_logmod, String.Empty))
                    cmd.Parameters.AddWithValue("@fecmod", If(_fecmod, String.Empty))
                    cmd.ExecuteNonQuery()
                    grabado = True
                    cn.Close()
                End Using
            End Using
            Return grabado
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Return False
        End Try
    End Function 'Guardar Orden Faena
    ''' <summary>
    ''' Writes codigoInterno and numeroFaena onto the single detail row keyed by (_ID, _linea).
    ''' Calling it with NumeroFaena 0 and an empty code makes the row count as free again in
    ''' LeerDetalleFaenamiento. True only means no exception was raised.
    ''' </summary>
    Public Function ActualizarOrdenFaena() As Boolean
        Try
            Dim sql As String
            Dim grabado As Boolean = False
            sql = "UPDATE addFrigMovAnimalDetalle "
            sql += " SET codigoInterno = @codigoInterno "
            sql += " ,numeroFaena = " & _numeroFaena
            sql += " WHERE idcorrelativo = " & _ID
            sql += " AND linea = " & _linea

            Using cn As New SqlConnection(StrCon)
                cn.Open()
                Using cmd As New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@codigoInterno", If(_codigoInterno, String.Empty))
                    cmd.ExecuteNonQuery()
                    grabado = True
                    cn.Close()
                End Using
            End Using
            Return grabado
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Return False
        End Try
    End Function 'Actualizar codigo interno en detalle
    ''' <summary>
    ''' Next order number is the highest stored one plus 1, or 1 on an empty table; for stored
    ''' orders 1, 2 and 7 it returns 8. The number is only read here; nothing is reserved until
    ''' GuardarOrdenFaena inserts it.
    ''' </summary>
    Public Function ObtenerCorrelativoOrden() As Int32
        Try
            Dim sql As String
            Dim correlativo As Integer = 0

            sql = "SELECT ISNULL(MAX(numeroOrden), 0) + 1 AS numeroOrden FROM addFrigOrdenFaenamiento"
            Using cn As New SqlConnection(StrCon)
                cn.Open()
                Using cmd As New SqlCommand(sql, cn)
                    Dim dr As SqlDataReader
                    dr = cmd.ExecuteReader()
                    ' MAX over no rows still yields one row thanks to ISNULL, so Read normally
                    ' succeeds; correlativo stays 0 only if it does not.
                    If dr.Read Then
                        correlativo = CType(dr("numeroOrden"), Integer)
                    End If
                    cn.Close()
                End Using
            End Using
            Return correlativo
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Return 0
        End Try
    End Function 'Obtener Correlativo Orden Faena 
    ''' <summary>
    ''' Removes only the order header; detail rows keep their numeroFaena unless
    ''' ActualizarOrdenFaena is called for each of them.
    ''' </summary>
    Public Function EliminarOrdenFaena() As Boolean
        Try
            Dim sql As String
            Dim eliminado As Boolean = False

            sql = "DELETE addFrigOrdenFaenamiento WHERE numeroOrden = " & _numeroOrden

            Using cn As New SqlConnection(StrCon)
                cn.Open()
                Using cmd As New SqlCommand(sql, cn)
                    cmd.ExecuteNonQuery()
                    eliminado = True
                    cn.Close()
                End Using
            End Using
            Return eliminado
        Catch Ex As Exception
            MsgBox(Ex.Message)
            Return False
        End Try
    End Function 'Eliminar Orden Faena

    ''' <summary>
    ''' Saves left, right and summed weights on the detail rows matched by order number and internal
    ''' code rather than by ID and linea. Every row in that order sharing the code gets the same
    ''' values. A Nothing weight makes Replace throw, which is caught, reported and returned as
    ''' False.
    ''' </summary>
    Public Function GrabarPesaje() As Boolean
        Try
            Dim sql As String
            Dim grabado As Boolean = False
            Dim kgsIzquierdo As Decimal
            Dim kgsDerecho As Decimal
            Dim kgsTotal As Decimal

            ' Dots are turned into commas before Convert.ToDecimal, which reads with the current
            ' culture, so input such as "123.5" becomes "123,5" and parses as 123.5 where comma is
            ' the decimal separator.
            kgsIzquierdo = Convert.ToDecimal(_kgsIzquierdo.Replace(".", ","))
            kgsDerecho = Convert.ToDecimal(_kgsDerecho.Replace(".", ","))

            ' The total is always recomputed from the two sides, so KgsTotal is ignored here; for
            ' example 120.5 + 118.25 gives 238.75.
            kgsTotal = kgsIzquierdo + kgsDerecho

            sql = "UPDATE addFrigMovAnimalDetalle "
            ' Turns the decimal back into a dot-decimal SQL literal: dots are dropped and commas
            ' become dots, so 238,75 is written as '238.75'.
            sql += " SET kgsizquierdo = '" & kgsIzquierdo.ToString.Replace(".", "").Replace(",", ".") & "' "
            sql += " ,kgsderecho = '" & kgsDerecho.ToString.Replace(".", "").Replace(",", ".") & "' "
            sql += " ,kgstotal = '" & kgsTotal.ToString.Replace(".", "").Replace(",", ".") & "' "
            sql += " ,logmod = @logmod "
            sql += " ,fecmod = @fecmod "
            ' The row is chosen by _numeroFaena together with the @codigoInterno parameter, so
            ' both must be set before the call.
            sql += " WHERE numeroFaena = " & _numeroFaena
            sql += " AND codigoInterno = @codigoInterno "

            Using cn As New SqlConnection(StrCon)
                cn.Open()
                Using cmd As New SqlCommand(sql, cn)
                    cmd.Parameters.AddWithValue("@logmod", If(_logmod, String.Empty))
                    cmd.Parameters.AddWithValue("@fecmod", If(_fecmod, String.Empty))
                    cmd.Parameters.AddWithValue("@codigoInterno", If(_codigoInterno, String.Empty))
                    cmd.ExecuteNonQuery()
                    grabado = True
                    cn.Close()
                End Using
            End Using
            Return grabado
        Catch Ex As Exception
            MsgBox("Error al Guardar: " & Ex.Message)
            Return False
        End Try
    End Function 'Guardar Pesaje

    ''' <summary>
    ''' Builds the DataSet "Datos" used by the printed templates, with the company table first and
    ''' then the tables for the chosen layout. It has no Try, so database errors reach the caller,
    ''' unlike the other methods.
    ''' </summary>
    Public Function Ds_Plantilla(ByVal diseño As Integer, ByVal filtro As Integer) As DataSet
        Dim Ds As New DataSet
        Dim Strsql As String = ""
        Using Cn As New SqlConnection(StrCon)
            Cn.Open()
            ' The adapter starts with empty command text; each Fill below sets CommandText on the
            ' same SelectCommand before running it.
            Dim Da As New SqlDataAdapter(Strsql, Cn)
            Ds.DataSetName = "Datos"
            ' Generales de Empresa
            Strsql = "sp_AddFrigPlantilla_Empresa @rutempresa"
            Da.SelectCommand.CommandText = Strsql
            Da.SelectCommand.Parameters.AddWithValue("@rutempresa", rutempresa)
            Da.Fill(Ds, "Empresa")
            ' Clears @rutempresa so the next command, which passes its arguments inline, does not
            ' carry a stale parameter.
            Da.SelectCommand.Parameters.Clear()
            ' Layout 1 is weighing and 2 is the slaughter order; any other value returns a DataSet
            ' holding only the Empresa table.
            Select Case diseño
                Case 1 'Pesaje
                    ' Arguments go inline in the command text; filtro 15 with layout 1 runs
                    ' "sp_AddFrigPlantillaPesaje 15,1".
                    Strsql = "sp_AddFrigPlantillaPesaje " & filtro
                    Strsql &= "," & diseño
                    Da.SelectCommand.CommandText = Strsql
                    Da.Fill(Ds, "Pesaje")
                    ' Index 1 is the first table added after Empresa, so this renaming depends on
                    ' Empresa having been filled first.
                    Ds.Tables(1).TableName = "Pesaje"
                Case 2 'OrdenFaena
                    Strsql = "sp_AddFrigPlantillaOrden " & filtro
                    Strsql &= "," & diseño
                    Da.SelectCommand.CommandText = Strsql
                    ' This procedure returns two result sets; Fill names the second "Orden
                    ' Faena1", and the next lines rename both by their index.
                    Da.Fill(Ds, "Orden Faena")
                    Ds.Tables(1).TableName = "Orden Faena"
                    'FechaOrden
                    Ds.Tables(2).TableName = "Fecha Orden Faena"
            End Select
            Cn.Close()
        End Using
        Return Ds
    End Function 'Dataset General
#End Region

End Class
