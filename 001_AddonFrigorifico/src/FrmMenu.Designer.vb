<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMenu
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MnuInventario = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRevalorizaEntradas = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFormatos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuDisenoPesaje = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuDisenoOrdenFaena = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuInformes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuInformeFaena = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuInformeFaenaSag = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRegistroFaena = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSalir = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuVentas = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuGeneracionMasiva = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFaena = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMovimientos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuOrdenesFaena = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPredios = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFerias = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuFaena, Me.MnuInventario, Me.MnuFormatos, Me.MnuVentas, Me.MnuInformes, Me.MnuSalir})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(800, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'MnuFaena
        '
        Me.MnuFaena.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuMovimientos, Me.MnuOrdenesFaena, Me.MnuPredios, Me.MnuFerias})
        Me.MnuFaena.Name = "MnuFaena"
        Me.MnuFaena.Text = "Faena"
        '
        'MnuMovimientos
        '
        Me.MnuMovimientos.Name = "MnuMovimientos"
        Me.MnuMovimientos.Text = "Movimientos"
        '
        'MnuOrdenesFaena
        '
        Me.MnuOrdenesFaena.Name = "MnuOrdenesFaena"
        Me.MnuOrdenesFaena.Text = "Órdenes de Faena"
        '
        'MnuPredios
        '
        Me.MnuPredios.Name = "MnuPredios"
        Me.MnuPredios.Text = "Predios"
        '
        'MnuFerias
        '
        Me.MnuFerias.Name = "MnuFerias"
        Me.MnuFerias.Text = "Ferias"
        '
        'MnuInventario
        '
        Me.MnuInventario.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuRevalorizaEntradas})
        Me.MnuInventario.Name = "MnuInventario"
        Me.MnuInventario.Text = "Inventario"
        '
        'MnuRevalorizaEntradas
        '
        Me.MnuRevalorizaEntradas.Name = "MnuRevalorizaEntradas"
        Me.MnuRevalorizaEntradas.Text = "Revalorizar Entradas"
        '
        'MnuFormatos
        '
        Me.MnuFormatos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuDisenoPesaje, Me.MnuDisenoOrdenFaena})
        Me.MnuFormatos.Name = "MnuFormatos"
        Me.MnuFormatos.Text = "Formatos"
        '
        'MnuDisenoPesaje
        '
        Me.MnuDisenoPesaje.Name = "MnuDisenoPesaje"
        Me.MnuDisenoPesaje.Text = "Diseñador de Pesaje"
        '
        'MnuDisenoOrdenFaena
        '
        Me.MnuDisenoOrdenFaena.Name = "MnuDisenoOrdenFaena"
        Me.MnuDisenoOrdenFaena.Text = "Diseñador de Orden Faena"
        '
        'MnuInformes
        '
        Me.MnuInformes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuInformeFaena, Me.MnuInformeFaenaSag, Me.MnuRegistroFaena})
        Me.MnuInformes.Name = "MnuInformes"
        Me.MnuInformes.Text = "Informes"
        '
        'MnuInformeFaena
        '
        Me.MnuInformeFaena.Name = "MnuInformeFaena"
        Me.MnuInformeFaena.Text = "Informe Faena"
        '
        'MnuInformeFaenaSag
        '
        Me.MnuInformeFaenaSag.Name = "MnuInformeFaenaSag"
        Me.MnuInformeFaenaSag.Text = "Ingreso por Origen y Destino"
        '
        'MnuRegistroFaena
        '
        Me.MnuRegistroFaena.Name = "MnuRegistroFaena"
        Me.MnuRegistroFaena.Text = "Registro Faena"
        '
        'MnuVentas
        '
        Me.MnuVentas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuGeneracionMasiva})
        Me.MnuVentas.Name = "MnuVentas"
        Me.MnuVentas.Text = "Ventas"
        '
        'MnuGeneracionMasiva
        '
        Me.MnuGeneracionMasiva.Name = "MnuGeneracionMasiva"
        Me.MnuGeneracionMasiva.Text = "Facturación Masiva"
        '
        'MnuSalir
        '
        Me.MnuSalir.Name = "MnuSalir"
        Me.MnuSalir.Text = "Salir"
        '
        'FrmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Addon Frigorífico"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MnuInventario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRevalorizaEntradas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFormatos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuDisenoPesaje As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuDisenoOrdenFaena As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInformes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInformeFaena As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInformeFaenaSag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRegistroFaena As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSalir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuVentas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuGeneracionMasiva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFaena As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuMovimientos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuOrdenesFaena As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPredios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFerias As System.Windows.Forms.ToolStripMenuItem
End Class
