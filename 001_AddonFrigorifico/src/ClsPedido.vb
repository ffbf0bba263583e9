Imports System.Data.SqlClient
Public Class ClsPedido
    Private _coddoc As String
    ''' <summary>
    ''' Descripcion : Obtiene o establece el codigo de la tabla
    ''' Propiedad   : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de coddoc</value>
    ''' <returns>Valor actual del coddoc</returns>
    Public Property coddoc() As String
        Get
            Return _coddoc
        End Get
        Set(ByVal value As String)
            _coddoc = value
        End Set
    End Property

    Private _numdoc As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el numdoc de la tabla
    '''     Propieda    : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de numdoc</value>
    ''' <returns>Valor actual del numdoc</returns>
    Public Property numdoc() As String
        Get
            Return _numdoc
        End Get
        Set(ByVal value As String)
            _numdoc = value
        End Set
    End Property

    Private _cotizacion As String
    ''' <summary>
    ''' Descripcion : Obtiene o establece el cotizacion de la tabla
    ''' Representa el numero del pedido dentro de la tabla solicitud cotizacion
    ''' Propiedad  : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de cotizacion</value>
    ''' <returns>Valor actual del cotizacion</returns>
    Public Property cotizacion() As String
        Get
            Return _cotizacion
        End Get
        Set(ByVal value As String)
            _cotizacion = value
        End Set
    End Property


    Private _fecha_ingreso As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el fecha_ingreso de la tabla
    '''     Propiedad   :Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de fecha_ingreso</value>
    ''' <returns>Valor actual del fecha_ingreso</returns>
    Public Property fecha_ingreso() As String
        Get
            Return _fecha_ingreso
        End Get
        Set(ByVal value As String)
            _fecha_ingreso = value
        End Set
    End Property

    Private _orden_compra As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el orden_compra de la tabla
    '''     Propiedad   : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de orden_compra</value>
    ''' <returns>Valor actual del orden_compra</returns>
    Public Property orden_compra() As String
        Get
            Return _orden_compra
        End Get
        Set(ByVal value As String)
            _orden_compra = value
        End Set
    End Property

    Private _cliente As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el cliente de la tabla
    ''' </summary>
    ''' <value>Nuevo valor de cliente</value>
    ''' <returns>Valor actual del cliente</returns>
    Public Property cliente() As String
        Get
            Return _cliente
        End Get
        Set(ByVal value As String)
            _cliente = value
        End Set
    End Property

    Private _sucursal As String
    ''' <summary>
    '''      Descripcion : Obtiene o establece el sucursal de la tabla
    '''      Propiedad  : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de sucursal</value>
    ''' <returns>Valor actual del sucursal</returns>
    Public Property sucursal() As String
        Get
            Return _sucursal
        End Get
        Set(ByVal value As String)
            _sucursal = value
        End Set
    End Property
    Private _contacto As String
    ''' <summary>
    '''    Descripcion : Obtiene o establece el contacto de la tabla
    '''    Propiedad   : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de contacto</value>
    ''' <returns>Valor actual del contacto</returns>
    Public Property contacto() As String
        Get
            Return _contacto
        End Get
        Set(ByVal value As String)
            _contacto = value
        End Set
    End Property
    Private _dir_despacho As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el dir_despacho de la tabla
    '''     Propiedad   : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de dir_despacho</value>
    ''' <returns>Valor actual del dir_despacho</returns>
    Public Property dir_despacho() As String
        Get
            Return _dir_despacho
        End Get
        Set(ByVal value As String)
            _dir_despacho = value
        End Set
    End Property
    Private _plazo_entrega As String
    ''' <summary>
    '''    Descripcion : Obtiene o establece el plazo_entrega de la tabla
    '''    Propiedad  : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de plazo_entrega</value>
    ''' <returns> Valor actual del plazo_entrega</returns>
    Public Property plazoentrega() As String
        Get
            Return _plazo_entrega
        End Get
        Set(ByVal value As String)
            _plazo_entrega = value
        End Set
    End Property
    Private _vendedor As String
    ''' <summary>
    '''    Descripcion : Obtiene o establece el codigo del vendedor de la tabla
    '''    Propiedad : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de vendedor</value>
    ''' <returns> Valor actual del vendedor</returns>
    Public Property vendedor() As String
        Get
            Return _vendedor
        End Get
        Set(ByVal value As String)
            _vendedor = value
        End Set
    End Property
    Private _analisis As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el analisis de la tabla
    '''     Propiedad   : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de analisis</value>
    ''' <returns>Valor actual del analisis</returns>
    Public Property analisis() As String
        Get
            Return _analisis
        End Get
        Set(ByVal value As String)
            _analisis = value
        End Set
    End Property
    Private _comentarios As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el comentarios de la tabla
    '''     Propiedad : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de comentarios</value>
    ''' <returns>Valor actual del comentarios</returns>
    Public Property comentarios() As String
        Get
            Return _comentarios
        End Get
        Set(ByVal value As String)
            _comentarios = value
        End Set
    End Property
    Private _cod_articulo As String
    ''' <summary>
    '''     Descripcion :Obtiene o establece el cod_articulo de la tabla
    '''     Propiedad : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de cod_articulo</value>
    ''' <returns>Valor actual del cod_articulo</returns>
    Public Property cod_articulo() As String
        Get
            Return _cod_articulo
        End Get
        Set(ByVal value As String)
            _cod_articulo = value
        End Set
    End Property
    Private _cantidad As String
    ''' <summary>
    '''      Descripcion :Obtiene o establece el cantidad de la tabla
    '''      Propiedad : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de cantidad</value>
    ''' <returns>Valor actual del cantidad</returns>
    Public Property cantidad() As String
        Get
            Return _cantidad
        End Get
        Set(ByVal value As String)
            _cantidad = value
        End Set
    End Property
    Private _descuento As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el descuento de la tabla
    '''     Propiedad : Lectura/escritura
    ''' </summary>
    ''' <value>Nuevo valor de descuento</value>
    ''' <returns>Valor actual del descuento</returns>
    Public Property descuento() As String
        Get
            Return _descuento
        End Get
        Set(ByVal value As String)
            _descuento = value
        End Set
    End Property
    Private _prelis As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el precio de lista de la tabla
    '''     Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de prelis</value>
    ''' <returns>Valor actual del prelis</returns>
    Public Property prelis() As String
        Get
            Return _prelis
        End Get
        Set(ByVal value As String)
            _prelis = value
        End Set
    End Property
    Private _prelis_adi As String
    ''' <summary>
    '''      Descripcion : Obtiene o establece el precio de lista adicional de la tabla
    '''      Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de prelis_adi</value>
    ''' <returns>Valor actual del prelis_adi</returns>
    Public Property prelis_adi() As String
        Get
            Return _prelis_adi
        End Get
        Set(ByVal value As String)
            _prelis_adi = value
        End Set
    End Property
    Private _cantidad_des As String
    ''' <summary>
    '''      Descripcion : Obtiene o establece la cantidad despachada de la tabla
    '''      Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de cantidad_des</value>
    ''' <returns>Valor actual del cantidad_des</returns>
    Public Property cantidad_des() As String
        Get
            Return _cantidad_des
        End Get
        Set(ByVal value As String)
            _cantidad_des = value
        End Set
    End Property
    Private _moneda As String
    ''' <summary>
    '''    Descripcion : Obtiene o establece el moneda de la tabla
    '''    Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de moneda</value>
    ''' <returns>Valor actual del moneda</returns>
    Public Property moneda() As String
        Get
            Return _moneda
        End Get
        Set(ByVal value As String)
            _moneda = value
        End Set
    End Property
    Private _tasa As String
    ''' <summary>
    '''      Descripcion  : Obtiene o establece la tasa de cambio de la tabla
    '''      Propiedad    : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de tasa</value>
    ''' <returns>Valor actual del tasa</returns>
    Public Property tasa() As String
        Get
            Return _tasa
        End Get
        Set(ByVal value As String)
            _tasa = value
        End Set
    End Property
    Private _precio As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el precio del articulo de la tabla
    '''     Propiedad : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de precio</value>
    ''' <returns>Valor actual del precio</returns>
    Public Property precio() As String
        Get
            Return _precio
        End Get
        Set(ByVal value As String)
            _precio = value
        End Set
    End Property
    Private _costo As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el costo del articulo de la tabla
    '''     Propiedad : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de costo</value>
    ''' <returns>Valor actual del costo</returns>
    Public Property costo() As String
        Get
            Return _costo
        End Get
        Set(ByVal value As String)
            _costo = value
        End Set
    End Property
    Private _forma_pago As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el formad de pago de la tabla
    '''      Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de forma_pago</value>
    ''' <returns>Valor actual del forma_pago</returns>
    Public Property forma_pago() As String
        Get
            Return _forma_pago
        End Get
        Set(ByVal value As String)
            _forma_pago = value
        End Set
    End Property
    Private _cantidad_dias As String
    ''' <summary>
    '''     Descripcion :Obtiene o establece los dias de entrega de la tabla
    '''     Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de cantidad_dias</value>
    ''' <returns>Valor actual del cantidad_dias</returns>
    Public Property cantidad_dias() As String
        Get
            Return _cantidad_dias
        End Get
        Set(ByVal value As String)
            _cantidad_dias = value
        End Set
    End Property
    Private _numlin As String
    ''' <summary>
    '''     Descripcion Obtiene o establece el numero consecutivo de la linea de la tabla
    '''     Propiedad   :Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de numlin</value>
    ''' <returns>Valor actual del numlin</returns>
    Public Property numlin() As String
        Get
            Return _numlin
        End Get
        Set(ByVal value As String)
            _numlin = value
        End Set
    End Property

    Private _porcdescuento As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el porcentaje de descuento del detalle de la oc
    '''     Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de porcdescuento</value>
    ''' <returns>Valor actual del porcdescuento</returns>
    Public Property porcdescuento() As String
        Get
            Return _porcdescuento
        End Get
        Set(ByVal value As String)
            _porcdescuento = value
        End Set
    End Property
    Private _estado As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el estado del documento de la tabla
    '''     Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de estado</value>
    ''' <returns>Valor actual del estado</returns>
    Public Property estado() As String
        Get
            Return _estado
        End Get
        Set(ByVal value As String)
            _estado = value
        End Set
    End Property
    Private _impreso As String
    ''' <summary>
    '''     Descripcion :Obtiene o establece el estado de impreso del documento de la tabla
    '''     Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de impreso</value>
    ''' <returns>Valor actual del impreso</returns>
    Public Property impreso() As String
        Get
            Return _impreso
        End Get
        Set(ByVal value As String)
            _impreso = value
        End Set
    End Property
    Private _numsol As String
    ''' <summary>
    '''     Descripcion Obtiene o establece el numero de solicitud de inventario de la tabla
    '''     Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de numsol</value>
    ''' <returns>Valor actual del numsol</returns>
    Public Property numsol() As String
        Get
            Return _numsol
        End Get
        Set(ByVal value As String)
            _numsol = value
        End Set
    End Property
    Private _tipo_eliminacion As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el tipo de Eliminacion
    '''     Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de tipo_eliminacion</value>
    ''' <returns>Valor actual del tipo_eliminacion</returns>
    Public Property tipo_eliminacion() As String
        Get
            Return _tipo_eliminacion
        End Get
        Set(ByVal value As String)
            _tipo_eliminacion = value
        End Set
    End Property

    Private _glosa As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el glosa
    '''     Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de Glosa</value>
    ''' <returns>Valor actual de Glosa</returns>
    Public Property glosa() As String
        Get
            Return _glosa
        End Get
        Set(ByVal value As String)
            _glosa = value
        End Set
    End Property
    Private _listaprecio As String
    ''' <summary>
    '''      Descripcion : Obtiene o establece la lista de precio de la tabla
    '''      Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de listaprecio</value>
    ''' <returns>Valor actual del listaprecio</returns>
    Public Property listaprecio() As String
        Get
            Return _listaprecio
        End Get
        Set(ByVal value As String)
            _listaprecio = value
        End Set
    End Property

    Private _poriva As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el porcentaje de IVA de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de poriva </value>
    ''' <returns>Valor actual del poriva</returns>
    Public Property poriva() As String
        Get
            Return _poriva
        End Get
        Set(ByVal value As String)
            _poriva = value
        End Set
    End Property

    Private _descuentoglo As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el descuento global que se le puede hacer al toda la oc de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de descuentoglo </value>
    ''' <returns>Valor actual del descuentoglo</returns>
    Public Property descuentoglo() As String
        Get
            Return _descuentoglo
        End Get
        Set(ByVal value As String)
            _descuentoglo = value
        End Set
    End Property
    Private _codloc As String
    ''' <summary>
    ''' Descripcion : Objeto o establece el codigo de localidad de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de codloc</value>
    ''' <returns>Valor actual de codloc</returns>
    Public Property codloc() As String
        Get
            Return _codloc
        End Get
        Set(ByVal value As String)
            _codloc = value
        End Set
    End Property

    Private _codbod As String
    ''' <summary>
    ''' Descripcion : Objeto o establece el codigo de bodega de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de codbod</value>
    ''' <returns>Valor actual de codbod</returns>
    Public Property codbod() As String
        Get
            Return _codbod
        End Get
        Set(ByVal value As String)
            _codbod = value
        End Set
    End Property

    Private _com_des As String
    ''' <summary>
    ''' Descripcion : Objeto o establece la comuna de despacho de la tabla ofertas compras
    ''' Propiedad   : Lectura/Escritura
    ''' </summary> 
    ''' <returns>Valor actual del com_des</returns>
    ''' <value>Nuevo valor del camp com_des</value>
    Public Property com_des() As String
        Get
            Return _com_des
        End Get
        Set(ByVal value As String)
            _com_des = value
        End Set
    End Property


    Private _ciu_des As String
    ''' <summary>
    ''' Descripcion : Objeto o establece la ciudad de despacho de la tabla ofertas compras
    ''' Propiedad   : Lectura/Escritura
    ''' </summary> 
    ''' <returns>Valor actual del ciu_des</returns>
    ''' <value>Nuevo valor del camp ciu_des</value>
    Public Property ciu_des() As String
        Get
            Return _ciu_des
        End Get
        Set(ByVal value As String)
            _ciu_des = value
        End Set
    End Property
    Private _exento As String
    ''' <summary>
    ''' Descripcion : Obtiene o establece el exento que se la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de exento </value>
    ''' <returns>Valor actual del exento</returns>
    Public Property exento() As String
        Get
            Return _exento
        End Get
        Set(ByVal value As String)
            _exento = value
        End Set
    End Property

    Private _mon_iva As String
    ''' <summary>
    ''' Descripcion : Obtiene o establece el monto del iva de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de mon_iva </value>
    ''' <returns>Valor actual del mon_iva</returns>
    Public Property mon_iva() As String
        Get
            Return _mon_iva
        End Get
        Set(ByVal value As String)
            _mon_iva = value
        End Set
    End Property

    Private _mon_exento As String
    ''' <summary>
    ''' Descripcion : Obtiene o establece el monto exento de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de mon_exento </value>
    ''' <returns>Valor actual del mon_exento</returns>
    Public Property mon_exento() As String
        Get
            Return _mon_exento
        End Get
        Set(ByVal value As String)
            _mon_exento = value
        End Set
    End Property


    Private _tip_ref As String
    ''' <summary>
    ''' Descripcion s: Obtiene o establece el tipo de referencia 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de tip_ref </value>
    ''' <returns>Valor actual del tip_ref</returns>
    Public Property tip_ref() As String
        Get
            Return _tip_ref
        End Get
        Set(ByVal value As String)
            _tip_ref = value
        End Set
    End Property

    Private _num_ref As String
    ''' <summary>
    ''' Descripcion s: Obtiene o establece el numero de referencia
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de num_ref </value>
    ''' <returns>Valor actual del num_ref</returns>
    Public Property num_ref() As String
        Get
            Return _num_ref
        End Get
        Set(ByVal value As String)
            _num_ref = value
        End Set
    End Property

    Private _totimpadi As String
    ''' <summary>
    ''' Descripcion s: Obtiene o establece el total del impuesto adicional
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de totimpadi </value>
    ''' <returns>Valor actual del totimpadi</returns>
    Public Property totimpadi() As String
        Get
            Return _totimpadi
        End Get
        Set(ByVal value As String)
            _totimpadi = value
        End Set
    End Property
    Private _det_descuento As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el descuento del detalle que se la tabla detalle_documento
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de det_descuento </value>
    ''' <returns>Valor actual del det_descuento</returns>
    Public Property det_descuento() As String
        Get
            Return _det_descuento
        End Get
        Set(ByVal value As String)
            _det_descuento = value
        End Set
    End Property
    Private _det_porcdescuento As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el porcentaje de descuento del detalle que se la tabla detalle_documento
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de det_porcdescuento </value>
    ''' <returns>Valor actual del det_porcdescuento</returns>
    Public Property det_porcdescuento() As String
        Get
            Return _det_porcdescuento
        End Get
        Set(ByVal value As String)
            _det_porcdescuento = value
        End Set
    End Property
    Private _adicional As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el adicional de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de adicional </value>
    ''' <returns>Valor actual del adicional</returns>
    Public Property adicional() As String
        Get
            Return _adicional
        End Get
        Set(ByVal value As String)
            _adicional = value
        End Set
    End Property
    Private _porcadicional As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el porcentaje de adicional  que se la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de porcadicional </value>
    ''' <returns>Valor actual del porcadicional</returns>
    Public Property porcadicional() As String
        Get
            Return _porcadicional
        End Get
        Set(ByVal value As String)
            _porcadicional = value
        End Set
    End Property
    Private _codcen As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el centro de proyecto  que se la tabla detalle_documento
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de codcen </value>
    ''' <returns>Valor actual del codcen</returns>
    Public Property codcen() As String
        Get
            Return _codcen
        End Get
        Set(ByVal value As String)
            _codcen = value
        End Set
    End Property


    Private _codana As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el analisis  de proyecto  que se la tabla detalle_documento
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de codana </value>
    ''' <returns>Valor actual del codana</returns>
    Public Property codana() As String
        Get
            Return _codana
        End Get
        Set(ByVal value As String)
            _codana = value
        End Set
    End Property
    Private _tip_adicional As String
    ''' <summary>
    ''' Descripcion : Obtiene o establece el tipo de adicional
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de tip_adicional </value>
    ''' <returns>Valor actual del tip_adicional</returns>
    Public Property tip_adicional() As String
        Get
            Return _tip_adicional
        End Get
        Set(ByVal value As String)
            _tip_adicional = value
        End Set
    End Property

    Private _canalt As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el cantidad de adicionales del detalle que se la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de canalt</value>
    ''' <returns>Valor actual del canalt</returns>
    Public Property canalt() As String
        Get
            Return _canalt
        End Get
        Set(ByVal value As String)
            _canalt = value
        End Set
    End Property
    Private _motivo As String
    ''' <summary>
    ''' Descripcion : Objeten o establece el motivo del rechazo de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de motivo</value>
    ''' <returns>Valor actual del motivo</returns>
    Public Property motivo() As String
        Get
            Return _motivo
        End Get
        Set(ByVal value As String)
            _motivo = value
        End Set
    End Property
    Private _fechaentrega As String
    ''' <summary>
    ''' Descripcion : Objeten o establece la fecha de entrga de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de fechaentrega</value>
    ''' <returns>Valor actual del fechaentrega</returns>
    Public Property fechaentrega() As String
        Get
            Return _fechaentrega
        End Get
        Set(ByVal value As String)
            _fechaentrega = value
        End Set
    End Property
    Private _fechatermino As String
    ''' <summary>
    ''' Descripcion : Objeten o establece la fecha que se termino el pedido de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de fechatermino</value>
    ''' <returns>Valor actual del fechatermino</returns>
    Public Property fechatermino() As String
        Get
            Return _fechatermino
        End Get
        Set(ByVal value As String)
            _fechatermino = value
        End Set
    End Property

    Private _dirdes As String
    ''' <summary>
    ''' Descripcion : Objeten o establece la direccion de despacho de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de dirdes</value>
    ''' <returns>Valor actual del dirdes</returns>
    Public Property dirdes() As String
        Get
            Return _dirdes
        End Get
        Set(ByVal value As String)
            _dirdes = value
        End Set
    End Property
    Private _nomart As String
    ''' <summary>
    ''' Descripcion : Objeto o establece el nombre del articulo de la tabla CotNotaPedido_Detalle 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de nomart </value>
    ''' <returns>Valor actual del nomart</returns>
    Public Property nomart() As String
        Get
            Return _nomart
        End Get
        Set(ByVal value As String)
            _nomart = value
        End Set
    End Property
    Private _tipoVenta As String
    ''' <summary>
    ''' Descripcion : Obtiene o establece el tipo de venta que pueda proseguir de la tabla 
    ''' Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de tipoVenta </value>
    ''' <returns>Valor actual del tipoVenta</returns>
    Public Property tipoVenta() As String
        Get
            Return _tipoVenta
        End Get
        Set(ByVal value As String)
            _tipoVenta = value
        End Set
    End Property

    Public Shared Function SafeGetString(reader As SqlDataReader, colIndex As Integer) As String

        If (Not reader.IsDBNull(colIndex)) Then
            Return reader.GetString(colIndex)
        Else
            Return String.Empty
        End If
    End Function
    Private _loging As String
    ''' <summary>
    '''     Descripcion :Obtiene o establece el login de ingreso del registro
    '''     Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value> Nuevo valor del loginng </value>
    ''' <returns> Valor actual del loginng</returns>
    Public Overridable Property Loging() As String
        Get
            Return _loging
        End Get
        Set(ByVal value As String)
            _loging = value
        End Set
    End Property
    Private _fecing As DateTime
    ''' <summary>
    '''     Descripcion : Obtiene o establece la fecha de ingreso del registro
    '''     Propiedad  : Lectura/Escritura
    ''' </summary>
    ''' <value> Nuevo valor del fecing </value>
    ''' <returns> Valor actual del fecing</returns>
    Public Overridable Property Fecing() As DateTime
        Get
            Return _fecing
        End Get
        Set(ByVal value As DateTime)
            _fecing = value
        End Set
    End Property
    Private _logmod As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece el login de modificacion del registro 
    '''     Propiedad : Lectura/escritura
    ''' </summary>
    ''' <value> Nuevo valor del logmod</value>
    ''' <returns>Valor actual del logmod</returns>
    Public Overridable Property Logmod() As String
        Get
            Return _logmod
        End Get
        Set(ByVal value As String)
            _logmod = value
        End Set
    End Property
    Private _fecmod As DateTime
    ''' <summary>
    '''     Descripcion : Obtiene o establece la fecha de modificacion del registro 
    '''     Propiedad : Lectura/escritura
    ''' </summary>
    ''' <value> Nuevo valor del fecmod</value>
    ''' <returns>Valor actual del fecmod</returns>
    Public Overridable Property Fecmod() As DateTime
        Get
            Return _fecmod
        End Get
        Set(ByVal value As DateTime)
            _fecmod = value
        End Set
    End Property

    Private _desde_cotizacion As String
    ''' <summary>
    '''     Descripcion : Obtiene o establece si el pedido proviene de una cotizacion
    '''     Propiedad   : Lectura/Escritura
    ''' </summary>
    ''' <value>Nuevo valor de desde_cotizacion </value>
    ''' <returns>Valor actual del desde_cotizacion</returns>
    Public Property desde_cotizacion() As String
        Get
            Return _desde_cotizacion
        End Get
        Set(ByVal value As String)
            _desde_cotizacion = value
        End Set
    End Property


    Private _isondatabase As Boolean
    'Declaracion de la variable bd de tipo BD
    Private _bd As BD

    Public Sub New(strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Function Leer() As Boolean
        Dim strsql As String
        Dim registro As SqlDataReader
        strsql = "sp_CotNotaPedido_Sel 0" & Trim(_coddoc) & ", 0" & Trim(_numdoc) & ", 0, 0, 0, '', 0"
        registro = _bd.obtenerDatos(strsql)
        If IsNothing(registro) Then
            _isondatabase = False
            Return False
        End If
        If (registro.HasRows) Then
            registro.Read()
            If Not (IsDBNull(registro.Item("cotizacion"))) Then
                _cotizacion = Trim(registro.Item("cotizacion"))
            End If

            If Not (IsDBNull(registro.Item("fecha_ingreso"))) Then
                _fecha_ingreso = Trim(registro.Item("fecha_ingreso"))
            End If

            If Not (IsDBNull(registro.Item("orden_compra"))) Then
                _orden_compra = Trim(registro.Item("orden_compra"))
            End If

            If Not (IsDBNull(registro.Item("cliente"))) Then
                _cliente = Trim(registro.Item("cliente"))
            End If

            If Not (IsDBNull(registro.Item("sucursal"))) Then
                _sucursal = Trim(registro.Item("sucursal"))
            End If

            If Not (IsDBNull(registro.Item("contacto"))) Then
                _contacto = Trim(registro.Item("contacto"))
            End If

            If Not (IsDBNull(registro.Item("dir_des"))) Then
                _dir_despacho = Trim(registro.Item("dir_des"))
            End If

            If Not (IsDBNull(registro.Item("plazo_entrega"))) Then
                _plazo_entrega = Trim(registro.Item("plazo_entrega"))
            End If

            If Not (IsDBNull(registro.Item("vendedor"))) Then
                _vendedor = Trim(registro.Item("vendedor"))
            End If

            If Not (IsDBNull(registro.Item("analisis"))) Then
                _analisis = Trim(registro.Item("analisis"))
            End If

            If Not (IsDBNull(registro.Item("comentarios"))) Then
                _comentarios = Trim(registro.Item("comentarios"))
            End If

            If Not (IsDBNull(registro.Item("cod_articulo"))) Then
                _cod_articulo = Trim(registro.Item("cod_articulo"))
            End If

            If Not (IsDBNull(registro.Item("cantidad"))) Then
                _cantidad = Trim(registro.Item("cantidad"))
            End If

            If Not (IsDBNull(registro.Item("moneda"))) Then
                _moneda = Trim(registro.Item("moneda"))
            End If

            If Not (IsDBNull(registro.Item("tasa"))) Then
                _tasa = Trim(registro.Item("tasa"))
            End If

            If Not (IsDBNull(registro.Item("precio"))) Then
                _precio = Trim(registro.Item("precio"))
            End If

            If Not (IsDBNull(registro.Item("costo"))) Then
                _costo = Trim(registro.Item("costo"))
            End If

            If Not (IsDBNull(registro.Item("forma_pago"))) Then
                _forma_pago = Trim(registro.Item("forma_pago"))
            End If

            If Not (IsDBNull(registro.Item("cantidad_dias"))) Then
                _cantidad_dias = Trim(registro.Item("cantidad_dias"))
            End If

            If Not (IsDBNull(registro.Item("estado"))) Then
                _estado = Trim(registro.Item("estado"))
            End If

            If Not (IsDBNull(registro.Item("impreso"))) Then
                _impreso = Trim(registro.Item("impreso"))
            End If

            If Not (IsDBNull(registro.Item("listaprecio"))) Then
                _listaprecio = Trim(registro.Item("listaprecio"))
            End If

            If Not (IsDBNull(registro.Item("descuento"))) Then
                _descuentoglo = Trim(registro.Item("descuento"))
            End If

            If Not (IsDBNull(registro.Item("fecha_validez"))) Then
                _fecha_validez = Trim(registro.Item("fecha_validez"))
            End If

            If Not (IsDBNull(registro.Item("poriva"))) Then
                _poriva = Trim(registro.Item("poriva"))
            End If

            If Not (IsDBNull(registro.Item("codloc"))) Then
                _codloc = Trim(registro.Item("codloc"))
            End If

            If Not (IsDBNull(registro.Item("codbod"))) Then
                _codbod = Trim(registro.Item("codbod"))
            End If

            If Not (IsDBNull(registro.Item("exento"))) Then
                _exento = Trim(registro.Item("exento"))
            End If

            If Not (IsDBNull(registro.Item("mon_exento"))) Then
                _mon_exento = Trim(registro.Item("mon_exento"))
            End If

            If Not (IsDBNull(registro.Item("mon_iva"))) Then
                _mon_iva = Trim(registro.Item("mon_iva"))
            End If


            If Not (IsDBNull(registro.Item("fecha_termino"))) Then
                _fechatermino = Trim(registro.Item("fecha_termino"))
            End If
            If Not (IsDBNull(registro.Item("Motivo"))) Then
                _motivo = Trim(registro.Item("Motivo"))
            End If

            If Not (IsDBNull(registro.Item("tipoVenta"))) Then
                _tipoVenta = Trim(registro.Item("tipoVenta"))
            End If

            If Not (IsDBNull(registro.Item("desde_Cotizacion"))) Then
                _desde_cotizacion = Trim(registro.Item("desde_Cotizacion"))
            Else : _desde_cotizacion = 0
            End If

            If Not (IsDBNull(registro.Item("loging"))) Then
                _loging = registro.Item("loging")
            End If

            If Not (IsDBNull(registro.Item("fecing"))) Then
                _fecing = registro.Item("fecing")
            End If

            If Not (IsDBNull(registro.Item("logmod"))) Then
                _logmod = registro.Item("logmod")
            End If

            If Not (IsDBNull(registro.Item("fecmod"))) Then
                _fecmod = registro.Item("fecmod")
            End If

            _isondatabase = True
            Leer = True
        Else
            _isondatabase = False
            Leer = False
        End If
        registro.Close()
    End Function


    Public Function LeerCotizacion(Optional cliente As String = "", Optional estado As Integer = 0) As Boolean
        Dim strsql As String
        Dim registro As SqlDataReader
        If cliente = "" Then
            strsql = "sp_CotNotaPedido_Sel 0" & Trim(_coddoc) & ", 0" & Trim(_numdoc) & ", 0, 0, 0, '', 1"
        Else
            strsql = "sp_CotNotaPedido_Sel 0" & Trim(_coddoc) & ", 0" & Trim(_numdoc) & ", 0" & Trim(cliente) & ", 0, 0, '', 1"
        End If

        If estado > 0 Then
            strsql = "sp_CotNotaPedido_Sel 0" & Trim(_coddoc) & ", 0" & Trim(_numdoc) & ", 0" & Trim(cliente) & ", 0, 0, '', 1," & CStr(estado)
        End If
        registro = _bd.obtenerDatos(strsql)
        If IsNothing(registro) Then
            _isondatabase = False
            Return False
        End If
        If registro.Read() Then
            If Not (IsDBNull(registro.Item("cotizacion"))) Then
                _cotizacion = Trim(registro.Item("cotizacion"))
            End If

            If Not (IsDBNull(registro.Item("fecha_ingreso"))) Then
                _fecha_ingreso = Trim(registro.Item("fecha_ingreso"))
            End If

            If Not (IsDBNull(registro.Item("orden_compra"))) Then
                _orden_compra = Trim(registro.Item("orden_compra"))
            End If

            If Not (IsDBNull(registro.Item("cliente"))) Then
                _cliente = Trim(registro.Item("cliente"))
            End If

            If Not (IsDBNull(registro.Item("sucursal"))) Then
                _sucursal = Trim(registro.Item("sucursal"))
            End If

            If Not (IsDBNull(registro.Item("contacto"))) Then
                _contacto = Trim(registro.Item("contacto"))
            End If

            If Not (IsDBNull(registro.Item("dir_des"))) Then
                _dir_despacho = Trim(registro.Item("dir_des"))
            End If

            If Not (IsDBNull(registro.Item("plazo_entrega"))) Then
                _plazo_entrega = Trim(registro.Item("plazo_entrega"))
            End If

            If Not (IsDBNull(registro.Item("vendedor"))) Then
                _vendedor = Trim(registro.Item("vendedor"))
            End If

            If Not (IsDBNull(registro.Item("analisis"))) Then
                _analisis = Trim(registro.Item("analisis"))
            End If

            If Not (IsDBNull(registro.Item("comentarios"))) Then
                _comentarios = Trim(registro.Item("comentarios"))
            End If

            If Not (IsDBNull(registro.Item("cod_articulo"))) Then
                _cod_articulo = Trim(registro.Item("cod_articulo"))
            End If

            If Not (IsDBNull(registro.Item("cantidad"))) Then
                _cantidad = Trim(registro.Item("cantidad"))
            End If

            If Not (IsDBNull(registro.Item("moneda"))) Then
                _moneda = Trim(registro.Item("moneda"))
            End If

            If Not (IsDBNull(registro.Item("tasa"))) Then
                _tasa = Trim(registro.Item("tasa"))
            End If

            If Not (IsDBNull(registro.Item("precio"))) Then
                _precio = Trim(registro.Item("precio"))
            End If

            If Not (IsDBNull(registro.Item("costo"))) Then
                _costo = Trim(registro.Item("costo"))
            End If

            If Not (IsDBNull(registro.Item("forma_pago"))) Then
                _forma_pago = Trim(registro.Item("forma_pago"))
            End If

            If Not (IsDBNull(registro.Item("cantidad_dias"))) Then
                _cantidad_dias = Trim(registro.Item("cantidad_dias"))
            End If

            If Not (IsDBNull(registro.Item("estado"))) Then
                _estado = Trim(registro.Item("estado"))
            End If

            If Not (IsDBNull(registro.Item("impreso"))) Then
                _impreso = Trim(registro.Item("impreso"))
            End If

            If Not (IsDBNull(registro.Item("listaprecio"))) Then
                _listaprecio = Trim(registro.Item("listaprecio"))
            End If

            If Not (IsDBNull(registro.Item("descuento"))) Then
                _descuentoglo = Trim(registro.Item("descuento"))
            End If

            If Not (IsDBNull(registro.Item("fecha_validez"))) Then
                _fecha_validez = Trim(registro.Item("fecha_validez"))
            End If

            If Not (IsDBNull(registro.Item("poriva"))) Then
                _poriva = Trim(registro.Item("poriva"))
            End If

            If Not (IsDBNull(registro.Item("codloc"))) Then
                _codloc = Trim(registro.Item("codloc"))
            End If

            If Not (IsDBNull(registro.Item("codbod"))) Then
                _codbod = Trim(registro.Item("codbod"))
            End If

            _isondatabase = True
            LeerCotizacion = True
            registro.Close()


        Else
            _isondatabase = False
            LeerCotizacion = False
            registro.Close()
        End If

    End Function

    Private Shared Function SqlTexto(valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    Public Function Grabar() As Boolean
        'Se inicializa en False porque aun no se ha guardado en la base de datos
        _isondatabase = False
        Dim Resultado As Boolean = False
        Dim strsql As String

        strsql = "sp_CotGraba_NotaPedido "
        strsql = strsql & Trim(_coddoc)
        strsql = strsql & ", " & Trim(_numdoc)
        strsql = strsql & ", 0" & Trim(_cotizacion)
        strsql = strsql & ", '" & SqlTexto(Trim(_fecha_ingreso)) & "'"
        strsql = strsql & ", '" & SqlTexto(Trim(_orden_compra)) & "'"
        strsql = strsql & ", " & Trim(_cliente)
        strsql = strsql & ", " & Trim(_sucursal)
        strsql = strsql & ", 0" & Trim(_contacto)
        strsql = strsql & ", '" & SqlTexto(Trim(_dir_despacho)) & "'"
        strsql = strsql & ", '" & SqlTexto(Trim(_plazo_entrega)) & "'"
        strsql = strsql & ", " & Trim(_vendedor)
        strsql = strsql & ", 0" & Trim(_analisis)
        strsql = strsql & ", '" & SqlTexto(Trim(_comentarios)) & "'"
        strsql = strsql & ", '" & SqlTexto(Trim(_cod_articulo)) & "'"
        strsql = strsql & ", 0" & Trim(_cantidad)
        strsql = strsql & ", 0" & Trim(_moneda)
        strsql = strsql & ", 0" & Trim(_tasa)
        strsql = strsql & ", " & Trim(_precio)
        strsql = strsql & ", 0" & Trim(_forma_pago)
        strsql = strsql & ", " & Trim(_cantidad_dias)
        strsql = strsql & ", 0" & Trim(_listaprecio)
        strsql = strsql & ", " & Trim(_descuentoglo)
        strsql = strsql & ", " & Trim(_poriva)
        strsql = strsql & ", " & Trim(_estado)
        strsql = strsql & ", '" & SqlTexto(Trim(_fecha_validez)) & "'"
        strsql = strsql & ", '" & SqlTexto(Trim(login_id)) & "'"
        strsql = strsql & ", 0" & Trim(_codloc)
        strsql = strsql & ", 0" & Trim(_costo)
        strsql = strsql & ", 0" & Trim(_codbod)
        strsql = strsql & ", '" & SqlTexto(Trim(_com_des)) & "'"
        strsql = strsql & ", '" & SqlTexto(Trim(_ciu_des)) & "'"
        strsql = strsql & ", 0" & Trim(_exento)
        strsql = strsql & ", 0" & Trim(_mon_iva)
        strsql = strsql & ", 0" & Trim(_mon_exento)
        strsql = strsql & ", 0" & Trim(_totimpadi)
        strsql = strsql & ", '" & SqlTexto(Trim(_fechatermino)) & "'"
        strsql = strsql & ", 0" & Trim(_tipoVenta)
        strsql = strsql & ", 0" & Trim(_desde_cotizacion)
        If _bd.EjecutarSQL(strsql, False, True) = True Then
            _isondatabase = True
            Resultado = True
        End If
        Return Resultado
    End Function

    Public Function Grabar_Detalle() As Boolean
        Dim strsql As String
        strsql = "sp_CotGraba_NotaPedido_Detalle "
        strsql = strsql & Trim(_coddoc)
        strsql = strsql & ", " & Trim(_numdoc)
        strsql = strsql & ", " & Trim(_numlin)
        strsql = strsql & ", '" & SqlTexto(Trim(_cod_articulo)) & "'"
        strsql = strsql & ", 0" & Trim(_cantidad)
        strsql = strsql & ", " & Trim(_precio)
        strsql = strsql & ", 0" & Trim(_porcdescuento)
        strsql = strsql & ", 0" & Trim(_descuento)
        strsql = strsql & ", 0" & Trim(_prelis)
        strsql = strsql & ", '" & SqlTexto(Trim(_glosa)) & "'"
        strsql = strsql & ", 0" & Trim(_canalt)
        strsql = strsql & ", 0" & Trim(_porcadicional)
        strsql = strsql & ", 0" & Trim(_adicional)
        strsql = strsql & ", 0" & Trim(_codcen)
        strsql = strsql & ", 0" & Trim(_codana)
        strsql = strsql & ", 0" & Trim(_tip_adicional)
        strsql = strsql & ", '" & SqlTexto(Trim(_fechaentrega)) & "'"
        strsql = strsql & ", '" & SqlTexto(Trim(_fechatermino)) & "'"
        strsql = strsql & ", '" & SqlTexto(Trim(_dirdes)) & "'"
        strsql = strsql & ", '" & SqlTexto(Trim(_nomart)) & "'"
        If Not _bd.EjecutarSQL(strsql, False, True) Then Return False
        _isondatabase = True
        Return True
    End Function


    Public Function Borrar() As Boolean
        Dim Resultado As Boolean = False
        Dim strsql As String
        If _isondatabase Then
            strsql = "sp_CotNotaPedido_Del " & Trim(_coddoc) & "," & Trim(_numdoc) & ", '" & SqlTexto(login_id) & "', " & _tipo_eliminacion
            Resultado = _bd.EjecutarSQL(strsql, False, True)
        End If
        _isondatabase = _isondatabase And Not Resultado
        Return Resultado
    End Function

    Public Function MarcaImpreso() As Boolean

        Dim Strsql As String

        Strsql = "exec sp_CotMarca_Impreso "
        Strsql = Strsql & "2"
        Strsql = Strsql & ", " & Me._numdoc
        Strsql = Strsql & ", 'S'"

        If Me._numdoc <> "" Then
            Return _bd.EjecutarSQL(Strsql, False, True)
        End If

        Return False

    End Function

    Public Function DesMarcaImpreso() As Boolean
        Dim Strsql As String
        Strsql = "exec sp_CotMarca_Impreso "
        Strsql = Strsql & "2"
        Strsql = Strsql & ", " & Me._numdoc
        Strsql = Strsql & ", ''"
        If Me._numdoc <> "" Then
            Return _bd.EjecutarSQL(Strsql, False, True)
        End If
        Return False

    End Function
    Public Function UltimoDocto() As Boolean
        Dim Strsql As String
        Dim registro As SqlDataReader

        Strsql = "exec sp_CotUltimo_Docto 0"
        Strsql = Strsql & _coddoc
        registro = _bd.obtenerDatos(Strsql)
        If registro.Read Then
            If Not IsDBNull(registro.Item("numdoc")) Then
                _numdoc = registro.Item("numdoc")
            End If
            UltimoDocto = True
        Else
            UltimoDocto = False
        End If
        registro.Close()
    End Function

    Public Function BuscaPedido() As Boolean
        Dim Strsql As String
        Dim registro As SqlDataReader
        Strsql = "exec sp_invBuscaPedidoenSolicitud "
        Strsql = Strsql & _numdoc
        registro = _bd.obtenerDatos(Strsql)
        If registro.Read Then
            If Not IsDBNull(registro.Item("numinv")) Then
                _numsol = registro.Item("numinv")
            End If
            BuscaPedido = True
        Else
            BuscaPedido = False
        End If
        registro.Close()
    End Function
    Public Function Cot_Uso() As String
        Dim Strsql As String
        Dim registro As SqlDataReader
        Dim numdoct As String = ""

        Strsql = "SELECT * FROM CotNOTAPEDIDO WHERE CODDOC= 2 AND COTIZACION =" & numdoc
        registro = _bd.obtenerDatos(Strsql)
        If registro.Read Then
            If Not IsDBNull(registro.Item("numdoc")) Then
                numdoct = registro.Item("numdoc")
            End If
        Else
            numdoct = ""
        End If
        registro.Close()
        Return numdoct

    End Function

    Private _fecha_validez As String
    Public Property FechaValidez() As String
        Get
            Return _fecha_validez
        End Get
        Set(ByVal value As String)
            _fecha_validez = value
        End Set
    End Property

    Public Function Graba_Estado() As Boolean

        Dim Strsql As String

        Strsql = "exec sp_CotGraba_Estado "
        Strsql = Strsql & "0" & _coddoc
        Strsql = Strsql & ", 0" & _numdoc
        Strsql = Strsql & ", 0" & _estado
        Return _bd.EjecutarSQL(Strsql, False, True)
    End Function

    Public Function Graba_Referencia() As Boolean

        Dim strsql As String

        strsql = " sp_cotGraba_Referencia "
        strsql = strsql & "'" & SqlTexto(Me._numdoc) & "'"
        strsql = strsql & "         ,'" & SqlTexto(Me._cod_articulo) & "'"
        strsql = strsql & "         ," & Me._tip_ref
        strsql = strsql & "         ," & Me._num_ref
        strsql = strsql & "         ," & Me._cantidad_des
        strsql = strsql & "         ,'" & SqlTexto(Me._fechaentrega) & "'"
        strsql = strsql & "         ,'" & SqlTexto(Me._dirdes) & "'"
        strsql = strsql & "         ,'" & SqlTexto(login_id) & "'"

        Return _bd.EjecutarSQL(strsql, False, True)
    End Function

    Public Function LeerRef() As Boolean

        Dim Resultado As Boolean = False
        Dim Strsql As String
        Dim registro As SqlDataReader
        Strsql = "SELECT Num_NP FROM cotReferencias"
        Strsql = Strsql & "      WHERE Cod_bus = '" & SqlTexto(_cod_articulo) & "'"
        Strsql = Strsql & "      AND Tip_ref = " & _tip_ref
        Strsql = Strsql & "      AND Num_ref = " & _num_ref
        registro = _bd.obtenerDatos(Strsql)
        If registro.Read Then
            If Not IsDBNull(registro.Item("Num_NP")) Then
                numdoc = registro.Item("Num_NP")
            End If
            Resultado = True

        End If
        registro.Close()
        Return Resultado

    End Function

    Public Function ActualizaCantReferencia() As Boolean

        Dim strsql As String

        strsql += " sp_VenInsertReferencias "
        strsql = strsql & "     " & Me._coddoc
        strsql = strsql & "    ," & Me._numdoc
        strsql = strsql & "    ,'" & SqlTexto(Me._cod_articulo) & "'"
        strsql = strsql & "    ," & Me._cantidad
        strsql = strsql & "    ," & Me.tip_ref
        strsql = strsql & "    ,'" & SqlTexto(Me._num_ref) & "'"
        strsql = strsql & "    ,'" & SqlTexto(login_id) & "'"

        Return _bd.EjecutarSQL(strsql, False, True)

    End Function

    Public Function DocRef() As Boolean

        Dim Resultado As Boolean = False
        Dim strsql As String
        Dim registro As SqlDataReader
        strsql = "SELECT Num_NP FROM cotReferencias"
        strsql = strsql & " WHERE tip_ref=0" & tip_ref
        strsql = strsql & " AND num_ref=0" & num_ref
        registro = _bd.obtenerDatos(strsql)
        If registro.Read Then
            If Not IsDBNull(registro.Item("Num_NP")) Then
                numdoc = registro.Item("Num_NP")
            End If
            Resultado = True
        End If
        registro.Close()
        Return Resultado


    End Function

    Public Function Cerrar() As Boolean

        Dim strsql As String

        strsql = "UPDATE CotNotaPedido set  "
        strsql = strsql & "   ESTADO = '" & SqlTexto(_estado) & "'"
        strsql = strsql & " , MOTIVO = '" & SqlTexto(_motivo) & "'"
        strsql = strsql & " WHERE "
        strsql = strsql & " CODDOC = " & _coddoc
        strsql = strsql & " AND NUMDOC = " & _numdoc
        Return _bd.EjecutarSQL(strsql, False, True)
    End Function

    Public Function ListaNP(numdoc As String) As String
        Dim Strsql As String
        Dim registro As SqlDataReader
        Dim Lista As String = ""
        Strsql = "SELECT numdoc FROM CotNOTAPEDIDO WHERE COTIZACION =" & numdoc
        Strsql = Strsql & " AND CODDOC = 2"
        registro = _bd.obtenerDatos(Strsql)
        Do While registro.Read()
            If Not IsDBNull(registro.Item("numdoc")) Then
                Lista = Lista & vbNewLine & registro.Item("numdoc").ToString
            End If
        Loop
        registro.Close()

        Return Lista

    End Function

    Public Function EliminaReferencia(codsii As Integer, numinv As Integer) As Boolean

        Dim strsql As String

        strsql = "DELETE FROM CotReferencias"
        strsql = strsql & " WHERE "
        strsql = strsql & " Tip_ref = " & (codsii)
        strsql = strsql & " AND Num_ref = " & (numinv)

        Return _bd.EjecutarSQL(strsql, False, True)

    End Function

    Public Function ActualizaEstadoNP() As Integer
        'Retorna el parametro de estado del NP
        Dim Strsql As String
        Dim registro As SqlDataReader

        Dim Secuencia As String
        Dim Estado As Integer = Me._estado
        Secuencia = ""
        Strsql = "EXEC sp_cotActualiza_EstadoNP " & numdoc
        registro = _bd.obtenerDatos(Strsql)
        Do While registro.Read()
            If Not IsDBNull(registro.Item("estado")) Then
                Estado = registro.Item("estado").ToString
            End If
        Loop
        registro.Close()
        Return Estado

    End Function

    Public Function Ds_Plantilla(diseño As Integer, tipo As Integer, numcot As Long) As DataSet

        Dim DsDatos As New DataSet
        Dim Strsql As String = ""
        Using sqlConex As New SqlClient.SqlConnection(StrCon)

            sqlConex.Open()
            Dim Sqladp As New SqlClient.SqlDataAdapter(Strsql, sqlConex)
            DsDatos.DataSetName = "Datos"

            Strsql = "select coment as Observaciones,nombre_iso_cot as Nombre_ISO ,version_iso_cot as Version_ISO,ultactualizacion as ULTIMA_ACTUALIZACION FROM cotParametros"
            Sqladp.SelectCommand.CommandText = Strsql
            Sqladp.Fill(DsDatos, "Parametros")

            Strsql = "sp_cotPlantilla_Empresa " & rutempresa
            Sqladp.SelectCommand.CommandText = Strsql
            Sqladp.Fill(DsDatos, "Empresa")

            Strsql = "sp_cotPlantillaCotizacion " & tipo
            Strsql = Strsql & "," & numcot
            Strsql = Strsql & "," & diseño

            Sqladp.SelectCommand.CommandText = Strsql

            Sqladp.Fill(DsDatos, "Encabezado")

            DsDatos.Tables(2).TableName = "Encabezado"
            DsDatos.Tables(3).TableName = "Detalle"
            sqlConex.Close()
        End Using

        Return DsDatos
    End Function

End Class
