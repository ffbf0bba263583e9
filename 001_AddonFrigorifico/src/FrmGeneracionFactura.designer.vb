Partial Class FrmGeneracionFactura
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RibbonControl1 = New DevComponents.DotNetBar.RibbonControl()
        Me.Office2007StartButton1 = New DevComponents.DotNetBar.Office2007StartButton()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.txtRutcte = New DevComponents.Editors.IntegerInput()
        Me.txtDigver = New System.Windows.Forms.TextBox()
        Me.txtNomcte = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Cmb_TipoDocto = New System.Windows.Forms.ComboBox()
        Me.Cmb_TipoDoctoGrupo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpFecdoc = New System.Windows.Forms.DateTimePicker()
        Me.Lb_Fvto = New System.Windows.Forms.Label()
        Me.dtpFecVen = New System.Windows.Forms.DateTimePicker()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbCodSucCliente = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbCodcon = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmbCodPag = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtPlapago = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CmbCodlis = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtGlosa = New System.Windows.Forms.TextBox()
        Me.Lb_Vendedor = New System.Windows.Forms.Label()
        Me.CmbCodven = New System.Windows.Forms.ComboBox()
        Me.Lb_Local = New System.Windows.Forms.Label()
        Me.CmbCodSucursalEmpresa = New System.Windows.Forms.ComboBox()
        Me.Lb_Bodega = New System.Windows.Forms.Label()
        Me.CmbCodbod = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbCodmon = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtMonpar = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtCodcen = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TxtNombreCC = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CmbCodAna = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CmbMotivo = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CmbDirdes = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CmbComdes = New System.Windows.Forms.ComboBox()
        Me.TxtComuna = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.CmbCiudes = New System.Windows.Forms.ComboBox()
        Me.TxtCiudad = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtPattra = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtRuttra = New System.Windows.Forms.TextBox()
        Me.TxtDigtra = New System.Windows.Forms.TextBox()
        Me.DgvDetalle = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TxtComent1 = New System.Windows.Forms.TextBox()
        Me.TxtComent2 = New System.Windows.Forms.TextBox()
        Me.TxtComent3 = New System.Windows.Forms.TextBox()
        Me.TxtComent4 = New System.Windows.Forms.TextBox()
        Me.TxtComent5 = New System.Windows.Forms.TextBox()
        Me.TxtComent6 = New System.Windows.Forms.TextBox()
        Me.TxtComent7 = New System.Windows.Forms.TextBox()
        Me.TxtComent8 = New System.Windows.Forms.TextBox()
        Me.TxtComent9 = New System.Windows.Forms.TextBox()
        Me.TxtComent10 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtPordes = New DevComponents.Editors.IntegerInput()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtDescuento = New DevComponents.Editors.IntegerInput()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtTotal_sub = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtTotal_exe = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtPoriva = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtTotal_net = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtTotal_iva = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtTotal_adi = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtTotal_tot = New System.Windows.Forms.TextBox()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.ColumnLineaOrigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnTipoOrigen = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColumnCategoria = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Columncodbus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OrigenColumnCantidad = New DevComponents.DotNetBar.Controls.DataGridViewDoubleInputColumn()
        Me.IngresoColumnPrecio = New DevComponents.DotNetBar.Controls.DataGridViewDoubleInputColumn()
        Me.IngresoColumnPrecioTotal = New DevComponents.DotNetBar.Controls.DataGridViewDoubleInputColumn()
        Me.kgs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.glosa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.porcadicional = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.montoadicional = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnTipoFactura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColummImpuesto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumncERT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Columnprecioodepa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnNumFaena = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnClase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnKgsIzq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnKgsDer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnKgsTot = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnDocumento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnLinea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnPrecioLista = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnFechaFaena = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnMarca = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.LblInfo = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem_Info = New DevComponents.DotNetBar.LabelItem()
        Me.BalloonTip1 = New DevComponents.DotNetBar.BalloonTip()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Highlighter1 = New DevComponents.DotNetBar.Validator.Highlighter()
        CType(Me.DgvDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl1
        '
        Me.RibbonControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RibbonControl1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Office2007StartButton1, Me.ItemContainer3})
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Size = New System.Drawing.Size(984, 30)
        Me.Office2007StartButton1.Name = "Office2007StartButton1"
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.Text = "Generación de Documento"
        '
        'LabelX12
        '
        Me.LabelX12.Location = New System.Drawing.Point(12, 40)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(60, 20)
        Me.LabelX12.Text = "Cliente"
        '
        'txtRutcte
        '
        Me.txtRutcte.Location = New System.Drawing.Point(75, 40)
        Me.txtRutcte.Name = "txtRutcte"
        Me.txtRutcte.Size = New System.Drawing.Size(100, 20)
        Me.txtRutcte.TabIndex = 0
        Me.txtRutcte.MinValue = 0
        Me.txtRutcte.ButtonCustom.Visible = True
        '
        'txtDigver
        '
        Me.txtDigver.Location = New System.Drawing.Point(180, 40)
        Me.txtDigver.Name = "txtDigver"
        Me.txtDigver.Size = New System.Drawing.Size(25, 20)
        Me.txtDigver.TabIndex = 1
        Me.txtDigver.ReadOnly = True
        '
        'txtNomcte
        '
        Me.txtNomcte.Location = New System.Drawing.Point(210, 40)
        Me.txtNomcte.Name = "txtNomcte"
        Me.txtNomcte.Size = New System.Drawing.Size(300, 20)
        Me.txtNomcte.TabIndex = 2
        Me.txtNomcte.ReadOnly = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(525, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 20)
        Me.Label14.Text = "Documento"
        '
        'Cmb_TipoDocto
        '
        Me.Cmb_TipoDocto.Location = New System.Drawing.Point(600, 40)
        Me.Cmb_TipoDocto.Name = "Cmb_TipoDocto"
        Me.Cmb_TipoDocto.Size = New System.Drawing.Size(220, 21)
        Me.Cmb_TipoDocto.TabIndex = 3
        Me.Cmb_TipoDocto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Cmb_TipoDoctoGrupo
        '
        Me.Cmb_TipoDoctoGrupo.Location = New System.Drawing.Point(825, 40)
        Me.Cmb_TipoDoctoGrupo.Name = "Cmb_TipoDoctoGrupo"
        Me.Cmb_TipoDoctoGrupo.Size = New System.Drawing.Size(60, 21)
        Me.Cmb_TipoDoctoGrupo.TabIndex = 4
        Me.Cmb_TipoDoctoGrupo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_TipoDoctoGrupo.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(525, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 20)
        Me.Label3.Text = "Fecha"
        '
        'dtpFecdoc
        '
        Me.dtpFecdoc.Location = New System.Drawing.Point(600, 67)
        Me.dtpFecdoc.Name = "dtpFecdoc"
        Me.dtpFecdoc.Size = New System.Drawing.Size(100, 20)
        Me.dtpFecdoc.TabIndex = 5
        Me.dtpFecdoc.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Lb_Fvto
        '
        Me.Lb_Fvto.Location = New System.Drawing.Point(710, 70)
        Me.Lb_Fvto.Name = "Lb_Fvto"
        Me.Lb_Fvto.Size = New System.Drawing.Size(70, 20)
        Me.Lb_Fvto.Text = "Vencimiento"
        '
        'dtpFecVen
        '
        Me.dtpFecVen.Location = New System.Drawing.Point(785, 67)
        Me.dtpFecVen.Name = "dtpFecVen"
        Me.dtpFecVen.Size = New System.Drawing.Size(100, 20)
        Me.dtpFecVen.TabIndex = 6
        Me.dtpFecVen.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(12, 95)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(960, 150)
        Me.TabControl1.TabIndex = 7
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        '
        'TabPage1
        '
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(952, 124)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Condiciones"
        '
        'TabPage2
        '
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(952, 124)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Otros Datos"
        '
        'TabPage3
        '
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(952, 124)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Despacho"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.Text = "Sucursal"
        Me.TabPage1.Controls.Add(Me.Label2)
        '
        'CmbCodSucCliente
        '
        Me.CmbCodSucCliente.Location = New System.Drawing.Point(95, 9)
        Me.CmbCodSucCliente.Name = "CmbCodSucCliente"
        Me.CmbCodSucCliente.Size = New System.Drawing.Size(220, 21)
        Me.CmbCodSucCliente.TabIndex = 0
        Me.TabPage1.Controls.Add(Me.CmbCodSucCliente)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.Text = "Contacto"
        Me.TabPage1.Controls.Add(Me.Label5)
        '
        'CmbCodcon
        '
        Me.CmbCodcon.Location = New System.Drawing.Point(95, 37)
        Me.CmbCodcon.Name = "CmbCodcon"
        Me.CmbCodcon.Size = New System.Drawing.Size(220, 21)
        Me.CmbCodcon.TabIndex = 1
        Me.TabPage1.Controls.Add(Me.CmbCodcon)
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(330, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 20)
        Me.Label20.Text = "Forma Pago"
        Me.TabPage1.Controls.Add(Me.Label20)
        '
        'CmbCodPag
        '
        Me.CmbCodPag.Location = New System.Drawing.Point(415, 9)
        Me.CmbCodPag.Name = "CmbCodPag"
        Me.CmbCodPag.Size = New System.Drawing.Size(200, 21)
        Me.CmbCodPag.TabIndex = 2
        Me.TabPage1.Controls.Add(Me.CmbCodPag)
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(330, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 20)
        Me.Label18.Text = "Plazo (días)"
        Me.TabPage1.Controls.Add(Me.Label18)
        '
        'TxtPlapago
        '
        Me.TxtPlapago.Location = New System.Drawing.Point(415, 37)
        Me.TxtPlapago.Name = "TxtPlapago"
        Me.TxtPlapago.Size = New System.Drawing.Size(80, 20)
        Me.TxtPlapago.TabIndex = 3
        Me.TxtPlapago.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.TabPage1.Controls.Add(Me.TxtPlapago)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(630, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 20)
        Me.Label19.Text = "Lista Precio"
        Me.TabPage1.Controls.Add(Me.Label19)
        '
        'CmbCodlis
        '
        Me.CmbCodlis.Location = New System.Drawing.Point(715, 9)
        Me.CmbCodlis.Name = "CmbCodlis"
        Me.CmbCodlis.Size = New System.Drawing.Size(220, 21)
        Me.CmbCodlis.TabIndex = 4
        Me.CmbCodlis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TabPage1.Controls.Add(Me.CmbCodlis)
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(8, 68)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(80, 20)
        Me.Label37.Text = "Glosa"
        Me.TabPage1.Controls.Add(Me.Label37)
        '
        'txtGlosa
        '
        Me.txtGlosa.Location = New System.Drawing.Point(95, 65)
        Me.txtGlosa.Name = "txtGlosa"
        Me.txtGlosa.Size = New System.Drawing.Size(840, 20)
        Me.txtGlosa.TabIndex = 5
        Me.TabPage1.Controls.Add(Me.txtGlosa)
        '
        'Lb_Vendedor
        '
        Me.Lb_Vendedor.Location = New System.Drawing.Point(8, 12)
        Me.Lb_Vendedor.Name = "Lb_Vendedor"
        Me.Lb_Vendedor.Size = New System.Drawing.Size(80, 20)
        Me.Lb_Vendedor.Text = "Vendedor"
        Me.TabPage2.Controls.Add(Me.Lb_Vendedor)
        '
        'CmbCodven
        '
        Me.CmbCodven.Location = New System.Drawing.Point(95, 9)
        Me.CmbCodven.Name = "CmbCodven"
        Me.CmbCodven.Size = New System.Drawing.Size(200, 21)
        Me.CmbCodven.TabIndex = 0
        Me.TabPage2.Controls.Add(Me.CmbCodven)
        '
        'Lb_Local
        '
        Me.Lb_Local.Location = New System.Drawing.Point(8, 40)
        Me.Lb_Local.Name = "Lb_Local"
        Me.Lb_Local.Size = New System.Drawing.Size(80, 20)
        Me.Lb_Local.Text = "Local"
        Me.TabPage2.Controls.Add(Me.Lb_Local)
        '
        'CmbCodSucursalEmpresa
        '
        Me.CmbCodSucursalEmpresa.Location = New System.Drawing.Point(95, 37)
        Me.CmbCodSucursalEmpresa.Name = "CmbCodSucursalEmpresa"
        Me.CmbCodSucursalEmpresa.Size = New System.Drawing.Size(200, 21)
        Me.CmbCodSucursalEmpresa.TabIndex = 1
        Me.TabPage2.Controls.Add(Me.CmbCodSucursalEmpresa)
        '
        'Lb_Bodega
        '
        Me.Lb_Bodega.Location = New System.Drawing.Point(8, 68)
        Me.Lb_Bodega.Name = "Lb_Bodega"
        Me.Lb_Bodega.Size = New System.Drawing.Size(80, 20)
        Me.Lb_Bodega.Text = "Bodega"
        Me.TabPage2.Controls.Add(Me.Lb_Bodega)
        '
        'CmbCodbod
        '
        Me.CmbCodbod.Location = New System.Drawing.Point(95, 65)
        Me.CmbCodbod.Name = "CmbCodbod"
        Me.CmbCodbod.Size = New System.Drawing.Size(200, 21)
        Me.CmbCodbod.TabIndex = 2
        Me.TabPage2.Controls.Add(Me.CmbCodbod)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(310, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 20)
        Me.Label10.Text = "Moneda"
        Me.TabPage2.Controls.Add(Me.Label10)
        '
        'CmbCodmon
        '
        Me.CmbCodmon.Location = New System.Drawing.Point(395, 9)
        Me.CmbCodmon.Name = "CmbCodmon"
        Me.CmbCodmon.Size = New System.Drawing.Size(150, 21)
        Me.CmbCodmon.TabIndex = 3
        Me.TabPage2.Controls.Add(Me.CmbCodmon)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(310, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 20)
        Me.Label13.Text = "Paridad"
        Me.TabPage2.Controls.Add(Me.Label13)
        '
        'txtMonpar
        '
        Me.txtMonpar.Location = New System.Drawing.Point(395, 37)
        Me.txtMonpar.Name = "txtMonpar"
        Me.txtMonpar.Size = New System.Drawing.Size(80, 20)
        Me.txtMonpar.TabIndex = 4
        Me.txtMonpar.Text = "1"
        Me.TabPage2.Controls.Add(Me.txtMonpar)
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(310, 68)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 20)
        Me.Label25.Text = "C. Costo"
        Me.TabPage2.Controls.Add(Me.Label25)
        '
        'TxtCodcen
        '
        Me.TxtCodcen.Location = New System.Drawing.Point(395, 65)
        Me.TxtCodcen.Name = "TxtCodcen"
        Me.TxtCodcen.Size = New System.Drawing.Size(60, 20)
        Me.TxtCodcen.TabIndex = 5
        Me.TabPage2.Controls.Add(Me.TxtCodcen)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(458, 64)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 22)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "..."
        Me.TabPage2.Controls.Add(Me.Button2)
        '
        'TxtNombreCC
        '
        Me.TxtNombreCC.Location = New System.Drawing.Point(488, 65)
        Me.TxtNombreCC.Name = "TxtNombreCC"
        Me.TxtNombreCC.Size = New System.Drawing.Size(180, 20)
        Me.TxtNombreCC.TabIndex = 7
        Me.TxtNombreCC.ReadOnly = True
        Me.TabPage2.Controls.Add(Me.TxtNombreCC)
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(680, 12)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(70, 20)
        Me.Label26.Text = "Análisis"
        Me.TabPage2.Controls.Add(Me.Label26)
        '
        'CmbCodAna
        '
        Me.CmbCodAna.Location = New System.Drawing.Point(755, 9)
        Me.CmbCodAna.Name = "CmbCodAna"
        Me.CmbCodAna.Size = New System.Drawing.Size(180, 21)
        Me.CmbCodAna.TabIndex = 8
        Me.TabPage2.Controls.Add(Me.CmbCodAna)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(680, 40)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(70, 20)
        Me.Label23.Text = "Motivo"
        Me.TabPage2.Controls.Add(Me.Label23)
        '
        'CmbMotivo
        '
        Me.CmbMotivo.Location = New System.Drawing.Point(755, 37)
        Me.CmbMotivo.Name = "CmbMotivo"
        Me.CmbMotivo.Size = New System.Drawing.Size(180, 21)
        Me.CmbMotivo.TabIndex = 9
        Me.CmbMotivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TabPage2.Controls.Add(Me.CmbMotivo)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(8, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 20)
        Me.Label22.Text = "Dirección"
        Me.TabPage3.Controls.Add(Me.Label22)
        '
        'CmbDirdes
        '
        Me.CmbDirdes.Location = New System.Drawing.Point(95, 9)
        Me.CmbDirdes.Name = "CmbDirdes"
        Me.CmbDirdes.Size = New System.Drawing.Size(300, 21)
        Me.CmbDirdes.TabIndex = 0
        Me.TabPage3.Controls.Add(Me.CmbDirdes)
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 20)
        Me.Label21.Text = "Comuna"
        Me.TabPage3.Controls.Add(Me.Label21)
        '
        'CmbComdes
        '
        Me.CmbComdes.Location = New System.Drawing.Point(95, 37)
        Me.CmbComdes.Name = "CmbComdes"
        Me.CmbComdes.Size = New System.Drawing.Size(150, 21)
        Me.CmbComdes.TabIndex = 1
        Me.TabPage3.Controls.Add(Me.CmbComdes)
        '
        'TxtComuna
        '
        Me.TxtComuna.Location = New System.Drawing.Point(250, 37)
        Me.TxtComuna.Name = "TxtComuna"
        Me.TxtComuna.Size = New System.Drawing.Size(145, 20)
        Me.TxtComuna.TabIndex = 2
        Me.TabPage3.Controls.Add(Me.TxtComuna)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 68)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 20)
        Me.Label27.Text = "Ciudad"
        Me.TabPage3.Controls.Add(Me.Label27)
        '
        'CmbCiudes
        '
        Me.CmbCiudes.Location = New System.Drawing.Point(95, 65)
        Me.CmbCiudes.Name = "CmbCiudes"
        Me.CmbCiudes.Size = New System.Drawing.Size(150, 21)
        Me.CmbCiudes.TabIndex = 3
        Me.TabPage3.Controls.Add(Me.CmbCiudes)
        '
        'TxtCiudad
        '
        Me.TxtCiudad.Location = New System.Drawing.Point(250, 65)
        Me.TxtCiudad.Name = "TxtCiudad"
        Me.TxtCiudad.Size = New System.Drawing.Size(145, 20)
        Me.TxtCiudad.TabIndex = 4
        Me.TabPage3.Controls.Add(Me.TxtCiudad)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(420, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 20)
        Me.Label7.Text = "Patente"
        Me.TabPage3.Controls.Add(Me.Label7)
        '
        'TxtPattra
        '
        Me.TxtPattra.Location = New System.Drawing.Point(515, 9)
        Me.TxtPattra.Name = "TxtPattra"
        Me.TxtPattra.Size = New System.Drawing.Size(100, 20)
        Me.TxtPattra.TabIndex = 5
        Me.TabPage3.Controls.Add(Me.TxtPattra)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(420, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 20)
        Me.Label9.Text = "Rut Transp."
        Me.TabPage3.Controls.Add(Me.Label9)
        '
        'TxtRuttra
        '
        Me.TxtRuttra.Location = New System.Drawing.Point(515, 37)
        Me.TxtRuttra.Name = "TxtRuttra"
        Me.TxtRuttra.Size = New System.Drawing.Size(100, 20)
        Me.TxtRuttra.TabIndex = 6
        Me.TabPage3.Controls.Add(Me.TxtRuttra)
        '
        'TxtDigtra
        '
        Me.TxtDigtra.Location = New System.Drawing.Point(620, 37)
        Me.TxtDigtra.Name = "TxtDigtra"
        Me.TxtDigtra.Size = New System.Drawing.Size(25, 20)
        Me.TxtDigtra.TabIndex = 7
        Me.TabPage3.Controls.Add(Me.TxtDigtra)
        '
        'DgvDetalle
        '
        Me.DgvDetalle.Location = New System.Drawing.Point(12, 250)
        Me.DgvDetalle.Name = "DgvDetalle"
        Me.DgvDetalle.Size = New System.Drawing.Size(960, 200)
        Me.DgvDetalle.TabIndex = 8
        Me.DgvDetalle.AllowUserToAddRows = False
        Me.DgvDetalle.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnLineaOrigen, Me.ColumnTipoOrigen, Me.ColumnCategoria, Me.Columncodbus, Me.ColumnDescripcion, Me.OrigenColumnCantidad, Me.IngresoColumnPrecio, Me.IngresoColumnPrecioTotal, Me.kgs, Me.glosa, Me.porcadicional, Me.montoadicional, Me.ColumnTipoFactura, Me.ColummImpuesto, Me.ColumncERT, Me.Columnprecioodepa, Me.ColumnNumFaena, Me.ColumnClase, Me.ColumnKgsIzq, Me.ColumnKgsDer, Me.ColumnKgsTot, Me.ColumnDocumento, Me.ColumnLinea, Me.ColumnPrecioLista, Me.ColumnFechaFaena, Me.ColumnMarca})
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(12, 455)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(960, 190)
        Me.Panel3.TabIndex = 9
        '
        'TxtComent1
        '
        Me.TxtComent1.Location = New System.Drawing.Point(0, 2)
        Me.TxtComent1.Name = "TxtComent1"
        Me.TxtComent1.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent1.TabIndex = 0
        Me.Panel3.Controls.Add(Me.TxtComent1)
        '
        'TxtComent2
        '
        Me.TxtComent2.Location = New System.Drawing.Point(0, 20)
        Me.TxtComent2.Name = "TxtComent2"
        Me.TxtComent2.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent2.TabIndex = 1
        Me.Panel3.Controls.Add(Me.TxtComent2)
        '
        'TxtComent3
        '
        Me.TxtComent3.Location = New System.Drawing.Point(0, 38)
        Me.TxtComent3.Name = "TxtComent3"
        Me.TxtComent3.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent3.TabIndex = 2
        Me.Panel3.Controls.Add(Me.TxtComent3)
        '
        'TxtComent4
        '
        Me.TxtComent4.Location = New System.Drawing.Point(0, 56)
        Me.TxtComent4.Name = "TxtComent4"
        Me.TxtComent4.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent4.TabIndex = 3
        Me.Panel3.Controls.Add(Me.TxtComent4)
        '
        'TxtComent5
        '
        Me.TxtComent5.Location = New System.Drawing.Point(0, 74)
        Me.TxtComent5.Name = "TxtComent5"
        Me.TxtComent5.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent5.TabIndex = 4
        Me.Panel3.Controls.Add(Me.TxtComent5)
        '
        'TxtComent6
        '
        Me.TxtComent6.Location = New System.Drawing.Point(0, 92)
        Me.TxtComent6.Name = "TxtComent6"
        Me.TxtComent6.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent6.TabIndex = 5
        Me.Panel3.Controls.Add(Me.TxtComent6)
        '
        'TxtComent7
        '
        Me.TxtComent7.Location = New System.Drawing.Point(0, 110)
        Me.TxtComent7.Name = "TxtComent7"
        Me.TxtComent7.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent7.TabIndex = 6
        Me.Panel3.Controls.Add(Me.TxtComent7)
        '
        'TxtComent8
        '
        Me.TxtComent8.Location = New System.Drawing.Point(0, 128)
        Me.TxtComent8.Name = "TxtComent8"
        Me.TxtComent8.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent8.TabIndex = 7
        Me.Panel3.Controls.Add(Me.TxtComent8)
        '
        'TxtComent9
        '
        Me.TxtComent9.Location = New System.Drawing.Point(0, 146)
        Me.TxtComent9.Name = "TxtComent9"
        Me.TxtComent9.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent9.TabIndex = 8
        Me.Panel3.Controls.Add(Me.TxtComent9)
        '
        'TxtComent10
        '
        Me.TxtComent10.Location = New System.Drawing.Point(0, 164)
        Me.TxtComent10.Name = "TxtComent10"
        Me.TxtComent10.Size = New System.Drawing.Size(560, 18)
        Me.TxtComent10.TabIndex = 9
        Me.Panel3.Controls.Add(Me.TxtComent10)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(580, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 20)
        Me.Label16.Text = "% Desc."
        Me.Panel3.Controls.Add(Me.Label16)
        '
        'TxtPordes
        '
        Me.TxtPordes.Location = New System.Drawing.Point(665, 4)
        Me.TxtPordes.Name = "TxtPordes"
        Me.TxtPordes.Size = New System.Drawing.Size(95, 20)
        Me.TxtPordes.TabIndex = 10
        Me.TxtPordes.MinValue = 0
        Me.Panel3.Controls.Add(Me.TxtPordes)
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(580, 33)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(80, 20)
        Me.Label39.Text = "Descuento"
        Me.Panel3.Controls.Add(Me.Label39)
        '
        'TxtDescuento
        '
        Me.TxtDescuento.Location = New System.Drawing.Point(665, 30)
        Me.TxtDescuento.Name = "TxtDescuento"
        Me.TxtDescuento.Size = New System.Drawing.Size(95, 20)
        Me.TxtDescuento.TabIndex = 11
        Me.TxtDescuento.MinValue = 0
        Me.Panel3.Controls.Add(Me.TxtDescuento)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(580, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 20)
        Me.Label17.Text = "Sub Total"
        Me.Panel3.Controls.Add(Me.Label17)
        '
        'TxtTotal_sub
        '
        Me.TxtTotal_sub.Location = New System.Drawing.Point(665, 56)
        Me.TxtTotal_sub.Name = "TxtTotal_sub"
        Me.TxtTotal_sub.Size = New System.Drawing.Size(95, 20)
        Me.TxtTotal_sub.TabIndex = 12
        Me.TxtTotal_sub.ReadOnly = True
        Me.TxtTotal_sub.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Panel3.Controls.Add(Me.TxtTotal_sub)
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(580, 85)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 20)
        Me.Label24.Text = "Exento"
        Me.Panel3.Controls.Add(Me.Label24)
        '
        'TxtTotal_exe
        '
        Me.TxtTotal_exe.Location = New System.Drawing.Point(665, 82)
        Me.TxtTotal_exe.Name = "TxtTotal_exe"
        Me.TxtTotal_exe.Size = New System.Drawing.Size(95, 20)
        Me.TxtTotal_exe.TabIndex = 13
        Me.TxtTotal_exe.ReadOnly = True
        Me.TxtTotal_exe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Panel3.Controls.Add(Me.TxtTotal_exe)
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(580, 111)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 20)
        Me.Label28.Text = "% IVA"
        Me.Panel3.Controls.Add(Me.Label28)
        '
        'TxtPoriva
        '
        Me.TxtPoriva.Location = New System.Drawing.Point(665, 108)
        Me.TxtPoriva.Name = "TxtPoriva"
        Me.TxtPoriva.Size = New System.Drawing.Size(95, 20)
        Me.TxtPoriva.TabIndex = 14
        Me.TxtPoriva.ReadOnly = True
        Me.TxtPoriva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Panel3.Controls.Add(Me.TxtPoriva)
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(770, 7)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 20)
        Me.Label29.Text = "Neto"
        Me.Panel3.Controls.Add(Me.Label29)
        '
        'TxtTotal_net
        '
        Me.TxtTotal_net.Location = New System.Drawing.Point(855, 4)
        Me.TxtTotal_net.Name = "TxtTotal_net"
        Me.TxtTotal_net.Size = New System.Drawing.Size(95, 20)
        Me.TxtTotal_net.TabIndex = 15
        Me.TxtTotal_net.ReadOnly = True
        Me.TxtTotal_net.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Panel3.Controls.Add(Me.TxtTotal_net)
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(770, 33)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 20)
        Me.Label30.Text = "IVA"
        Me.Panel3.Controls.Add(Me.Label30)
        '
        'TxtTotal_iva
        '
        Me.TxtTotal_iva.Location = New System.Drawing.Point(855, 30)
        Me.TxtTotal_iva.Name = "TxtTotal_iva"
        Me.TxtTotal_iva.Size = New System.Drawing.Size(95, 20)
        Me.TxtTotal_iva.TabIndex = 16
        Me.TxtTotal_iva.ReadOnly = True
        Me.TxtTotal_iva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Panel3.Controls.Add(Me.TxtTotal_iva)
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(770, 59)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(80, 20)
        Me.Label31.Text = "Imp. Adicional"
        Me.Panel3.Controls.Add(Me.Label31)
        '
        'TxtTotal_adi
        '
        Me.TxtTotal_adi.Location = New System.Drawing.Point(855, 56)
        Me.TxtTotal_adi.Name = "TxtTotal_adi"
        Me.TxtTotal_adi.Size = New System.Drawing.Size(95, 20)
        Me.TxtTotal_adi.TabIndex = 17
        Me.TxtTotal_adi.ReadOnly = True
        Me.TxtTotal_adi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Panel3.Controls.Add(Me.TxtTotal_adi)
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(770, 85)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 20)
        Me.Label32.Text = "Total"
        Me.Panel3.Controls.Add(Me.Label32)
        '
        'TxtTotal_tot
        '
        Me.TxtTotal_tot.Location = New System.Drawing.Point(855, 82)
        Me.TxtTotal_tot.Name = "TxtTotal_tot"
        Me.TxtTotal_tot.Size = New System.Drawing.Size(95, 20)
        Me.TxtTotal_tot.TabIndex = 18
        Me.TxtTotal_tot.ReadOnly = True
        Me.TxtTotal_tot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Panel3.Controls.Add(Me.TxtTotal_tot)
        '
        'ButtonX1
        '
        Me.ButtonX1.Location = New System.Drawing.Point(865, 150)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(90, 30)
        Me.ButtonX1.TabIndex = 19
        Me.ButtonX1.Text = "Grabar"
        Me.Panel3.Controls.Add(Me.ButtonX1)
        '
        'ColumnLineaOrigen
        '
        Me.ColumnLineaOrigen.HeaderText = "Lín."
        Me.ColumnLineaOrigen.Name = "ColumnLineaOrigen"
        Me.ColumnLineaOrigen.Width = 40
        '
        'ColumnTipoOrigen
        '
        Me.ColumnTipoOrigen.HeaderText = "Tipo"
        Me.ColumnTipoOrigen.Name = "ColumnTipoOrigen"
        Me.ColumnTipoOrigen.Width = 90
        '
        'ColumnCategoria
        '
        Me.ColumnCategoria.HeaderText = "Categoría"
        Me.ColumnCategoria.Name = "ColumnCategoria"
        Me.ColumnCategoria.Width = 70
        '
        'Columncodbus
        '
        Me.Columncodbus.HeaderText = "Código"
        Me.Columncodbus.Name = "Columncodbus"
        Me.Columncodbus.Width = 80
        '
        'ColumnDescripcion
        '
        Me.ColumnDescripcion.HeaderText = "Descripción"
        Me.ColumnDescripcion.Name = "ColumnDescripcion"
        Me.ColumnDescripcion.Width = 160
        '
        'OrigenColumnCantidad
        '
        Me.OrigenColumnCantidad.HeaderText = "Cantidad"
        Me.OrigenColumnCantidad.Name = "OrigenColumnCantidad"
        Me.OrigenColumnCantidad.Width = 60
        '
        'IngresoColumnPrecio
        '
        Me.IngresoColumnPrecio.HeaderText = "Precio"
        Me.IngresoColumnPrecio.Name = "IngresoColumnPrecio"
        Me.IngresoColumnPrecio.Width = 80
        '
        'IngresoColumnPrecioTotal
        '
        Me.IngresoColumnPrecioTotal.HeaderText = "Total"
        Me.IngresoColumnPrecioTotal.Name = "IngresoColumnPrecioTotal"
        Me.IngresoColumnPrecioTotal.Width = 90
        '
        'kgs
        '
        Me.kgs.HeaderText = "Kgs"
        Me.kgs.Name = "kgs"
        Me.kgs.Width = 60
        '
        'glosa
        '
        Me.glosa.HeaderText = "Glosa"
        Me.glosa.Name = "glosa"
        Me.glosa.Width = 120
        '
        'porcadicional
        '
        Me.porcadicional.HeaderText = "% Adic."
        Me.porcadicional.Name = "porcadicional"
        Me.porcadicional.Width = 50
        '
        'montoadicional
        '
        Me.montoadicional.HeaderText = "Adicional"
        Me.montoadicional.Name = "montoadicional"
        Me.montoadicional.Width = 70
        '
        'ColumnTipoFactura
        '
        Me.ColumnTipoFactura.HeaderText = "Tipo Fact."
        Me.ColumnTipoFactura.Name = "ColumnTipoFactura"
        Me.ColumnTipoFactura.Width = 50
        '
        'ColummImpuesto
        '
        Me.ColummImpuesto.HeaderText = "Impuesto"
        Me.ColummImpuesto.Name = "ColummImpuesto"
        Me.ColummImpuesto.Width = 50
        '
        'ColumncERT
        '
        Me.ColumncERT.HeaderText = "Certificado"
        Me.ColumncERT.Name = "ColumncERT"
        Me.ColumncERT.Width = 80
        '
        'Columnprecioodepa
        '
        Me.Columnprecioodepa.HeaderText = "Precio ODEPA"
        Me.Columnprecioodepa.Name = "Columnprecioodepa"
        Me.Columnprecioodepa.Width = 70
        '
        'ColumnNumFaena
        '
        Me.ColumnNumFaena.HeaderText = "N° Faena"
        Me.ColumnNumFaena.Name = "ColumnNumFaena"
        Me.ColumnNumFaena.Width = 60
        '
        'ColumnClase
        '
        Me.ColumnClase.HeaderText = "Clase"
        Me.ColumnClase.Name = "ColumnClase"
        Me.ColumnClase.Width = 50
        '
        'ColumnKgsIzq
        '
        Me.ColumnKgsIzq.HeaderText = "Kgs Izq."
        Me.ColumnKgsIzq.Name = "ColumnKgsIzq"
        Me.ColumnKgsIzq.Width = 60
        '
        'ColumnKgsDer
        '
        Me.ColumnKgsDer.HeaderText = "Kgs Der."
        Me.ColumnKgsDer.Name = "ColumnKgsDer"
        Me.ColumnKgsDer.Width = 60
        '
        'ColumnKgsTot
        '
        Me.ColumnKgsTot.HeaderText = "Kgs Total"
        Me.ColumnKgsTot.Name = "ColumnKgsTot"
        Me.ColumnKgsTot.Width = 60
        '
        'ColumnDocumento
        '
        Me.ColumnDocumento.HeaderText = "Movimiento"
        Me.ColumnDocumento.Name = "ColumnDocumento"
        Me.ColumnDocumento.Width = 70
        '
        'ColumnLinea
        '
        Me.ColumnLinea.HeaderText = "Línea Mov."
        Me.ColumnLinea.Name = "ColumnLinea"
        Me.ColumnLinea.Width = 50
        '
        'ColumnPrecioLista
        '
        Me.ColumnPrecioLista.HeaderText = "Precio Lista"
        Me.ColumnPrecioLista.Name = "ColumnPrecioLista"
        Me.ColumnPrecioLista.Width = 70
        '
        'ColumnFechaFaena
        '
        Me.ColumnFechaFaena.HeaderText = "Fecha Faena"
        Me.ColumnFechaFaena.Name = "ColumnFechaFaena"
        Me.ColumnFechaFaena.Width = 80
        '
        'ColumnMarca
        '
        Me.ColumnMarca.HeaderText = "Marca"
        Me.ColumnMarca.Name = "ColumnMarca"
        Me.ColumnMarca.Width = 80
        '
        'Bar1
        '
        Me.Bar1.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LblInfo, Me.LabelItem_Info})
        Me.Bar1.Name = "Bar1"
        Me.LblInfo.Name = "LblInfo"
        Me.LabelItem_Info.Name = "LabelItem_Info"
        '
        'FrmGeneracionFactura
        '
        Me.ClientSize = New System.Drawing.Size(984, 680)
        Me.Controls.Add(Me.LabelX12)
        Me.Controls.Add(Me.txtRutcte)
        Me.Controls.Add(Me.txtDigver)
        Me.Controls.Add(Me.txtNomcte)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Cmb_TipoDocto)
        Me.Controls.Add(Me.Cmb_TipoDoctoGrupo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtpFecdoc)
        Me.Controls.Add(Me.Lb_Fvto)
        Me.Controls.Add(Me.dtpFecVen)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.DgvDetalle)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Name = "FrmGeneracionFactura"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generación de Documento"
        CType(Me.DgvDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents RibbonControl1 As DevComponents.DotNetBar.RibbonControl
    Friend WithEvents Office2007StartButton1 As DevComponents.DotNetBar.Office2007StartButton
    Friend WithEvents txtDigver As System.Windows.Forms.TextBox
    Friend WithEvents txtNomcte As System.Windows.Forms.TextBox
    Friend WithEvents txtRutcte As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Cmb_TipoDoctoGrupo As System.Windows.Forms.ComboBox
    Friend WithEvents Cmb_TipoDocto As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TxtPlapago As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtGlosa As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents CmbCodlis As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CmbCodPag As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CmbCodcon As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbCodSucCliente As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents dtpFecVen As System.Windows.Forms.DateTimePicker
    Friend WithEvents Lb_Fvto As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TxtNombreCC As System.Windows.Forms.TextBox
    Friend WithEvents TxtCodcen As System.Windows.Forms.TextBox
    Friend WithEvents CmbCodAna As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents CmbCodbod As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCodSucursalEmpresa As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCodven As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CmbMotivo As System.Windows.Forms.ComboBox
    Friend WithEvents Lb_Bodega As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CmbCodmon As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtMonpar As System.Windows.Forms.TextBox
    Friend WithEvents Lb_Vendedor As System.Windows.Forms.Label
    Friend WithEvents Lb_Local As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents CmbComdes As System.Windows.Forms.ComboBox
    Friend WithEvents TxtComuna As System.Windows.Forms.TextBox
    Friend WithEvents TxtCiudad As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CmbCiudes As System.Windows.Forms.ComboBox
    Friend WithEvents TxtDigtra As System.Windows.Forms.TextBox
    Friend WithEvents TxtPattra As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtRuttra As System.Windows.Forms.TextBox
End Class
