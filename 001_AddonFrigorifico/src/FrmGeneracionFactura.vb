' Declares the instance state of a form derived from the DotNetBar Office2007RibbonForm: helper
' object references, string identifiers, line counters and numeric totals, none initialized here,
' so objects start as Nothing, numbers as zero and Booleans as False.
Imports DevComponents.DotNetBar


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmGeneracionFactura
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private ListaPrecio As ClsListaPrecio
    Private unimpuesto As ClsImpuestos
    Private entro As Boolean
    Private Documentos As ClsMDocumentos
    Private unCliente As Clientes
    Private unEncabezado As ClsEncabezadoVen
    Private ParametrosVentas As ParametrosVen
    Private Parametros As ClsParametros
    Private unDetalle As ClsDetalleVen
    Private Pedidos As ClsPedido
    Private unArticulo As Articulos
    Private unaFamilia As Familias
    Private tipo_doc As String
    Private lineas_det As Integer
    Private cont_numlin As Integer
    Private numdoc As String
    Private codsii As String
    Private rutcte As String
    ''' <summary>
    ''' One statement declares all nine Double fields, and each reads as 0 until assigned.
    ''' </summary>
    Private desc, subt, neto, poriva, iva, prec, pordesc, exento, total As Double
    Private codigosii As Integer
    Private unCentro As UniNeg

    ''' <summary>
    ''' ArrayList holds Object elements, so reading an item needs a cast to its real type.
    ''' </summary>
    Private guias_fact As ArrayList
    Private locpanel As System.Drawing.Point
    Private HeaderCheckBox As CheckBox
    Private IsHeaderCheckBoxClicked As Boolean

    Private afecto As String
    Private saltarstock As Integer

    Private destino As Integer
    ''' <summary>
    ''' These four counters are Long, not Integer, and start at zero.
    ''' </summary>
    Private totanimales, totkilos, totanimalescert, totkiloscert As Long

    Private generacionok As Boolean

    Private _AppointmentBalloon As DevComponents.DotNetBar.Balloon
End Class
