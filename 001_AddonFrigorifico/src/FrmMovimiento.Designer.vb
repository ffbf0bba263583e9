<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMovimiento
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxtCorrelativo = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtpFechaIngreso = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbDestino = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtRut = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtNombre = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBoxtIPOoRIGEN = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbOrigenPredioFeria = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbRegion = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbComcte = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtCiudad = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtRecepcion = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CmbTipoReferencia = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtGuiaFactura = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LibreTransito = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtMarca = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtCorral = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtObservaciones = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DgvProceso = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.ColumnLinea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnTipoAnimal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnCodigoProceso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnKgsInicial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnPrecioInicial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnTotalInicial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnCodigoInternoProceso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnKgsIzquierdo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnKgsDerecho = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnKgsTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnCategoria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnClase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnCertificacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnSaneamiento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnDecomiso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnObsIngreso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnObsProceso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnFechaFaena = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DgvDeco = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.BtnGrabar = New DevComponents.DotNetBar.ButtonX()
        Me.BtnFacturar = New DevComponents.DotNetBar.ButtonX()
        Me.BtnParteEntrada = New DevComponents.DotNetBar.ButtonX()
        Me.TxtParteEntrada = New DevComponents.DotNetBar.Controls.TextBoxX()
        CType(Me.DgvProceso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvDeco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "N° Movimiento"
        '
        'TxtCorrelativo
        '
        Me.TxtCorrelativo.Border.Class = "TextBoxBorder"
        Me.TxtCorrelativo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCorrelativo.ReadOnly = True
        Me.TxtCorrelativo.Location = New System.Drawing.Point(110, 12)
        Me.TxtCorrelativo.Name = "TxtCorrelativo"
        Me.TxtCorrelativo.Size = New System.Drawing.Size(100, 22)
        Me.TxtCorrelativo.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(220, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Fecha Ingreso"
        '
        'DtpFechaIngreso
        '
        Me.DtpFechaIngreso.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DtpFechaIngreso.Location = New System.Drawing.Point(330, 12)
        Me.DtpFechaIngreso.Name = "DtpFechaIngreso"
        Me.DtpFechaIngreso.Size = New System.Drawing.Size(110, 22)
        Me.DtpFechaIngreso.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(430, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Destino"
        '
        'CmbDestino
        '
        Me.CmbDestino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDestino.Items.AddRange(New Object() {"INTERNO", "CLIENTE"})
        Me.CmbDestino.Location = New System.Drawing.Point(540, 12)
        Me.CmbDestino.Name = "CmbDestino"
        Me.CmbDestino.Size = New System.Drawing.Size(120, 22)
        Me.CmbDestino.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "RUT Cliente"
        '
        'TxtRut
        '
        Me.TxtRut.Border.Class = "TextBoxBorder"
        Me.TxtRut.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtRut.Location = New System.Drawing.Point(110, 40)
        Me.TxtRut.Name = "TxtRut"
        Me.TxtRut.Size = New System.Drawing.Size(100, 22)
        Me.TxtRut.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(220, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Nombre"
        '
        'TxtNombre
        '
        Me.TxtNombre.Border.Class = "TextBoxBorder"
        Me.TxtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtNombre.ReadOnly = True
        Me.TxtNombre.Location = New System.Drawing.Point(330, 40)
        Me.TxtNombre.Name = "TxtNombre"
        Me.TxtNombre.Size = New System.Drawing.Size(330, 22)
        Me.TxtNombre.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Tipo Origen"
        '
        'ComboBoxtIPOoRIGEN
        '
        Me.ComboBoxtIPOoRIGEN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxtIPOoRIGEN.Items.AddRange(New Object() {"PREDIO", "FERIA"})
        Me.ComboBoxtIPOoRIGEN.Location = New System.Drawing.Point(110, 68)
        Me.ComboBoxtIPOoRIGEN.Name = "ComboBoxtIPOoRIGEN"
        Me.ComboBoxtIPOoRIGEN.Size = New System.Drawing.Size(100, 22)
        Me.ComboBoxtIPOoRIGEN.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(220, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Predio / Feria"
        '
        'CmbOrigenPredioFeria
        '
        Me.CmbOrigenPredioFeria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbOrigenPredioFeria.Location = New System.Drawing.Point(330, 68)
        Me.CmbOrigenPredioFeria.Name = "CmbOrigenPredioFeria"
        Me.CmbOrigenPredioFeria.Size = New System.Drawing.Size(330, 22)
        Me.CmbOrigenPredioFeria.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Región"
        '
        'CmbRegion
        '
        Me.CmbRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRegion.Location = New System.Drawing.Point(110, 96)
        Me.CmbRegion.Name = "CmbRegion"
        Me.CmbRegion.Size = New System.Drawing.Size(200, 22)
        Me.CmbRegion.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(290, 99)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Comuna"
        '
        'CmbComcte
        '
        Me.CmbComcte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbComcte.Location = New System.Drawing.Point(400, 96)
        Me.CmbComcte.Name = "CmbComcte"
        Me.CmbComcte.Size = New System.Drawing.Size(260, 22)
        Me.CmbComcte.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 127)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Ciudad"
        '
        'TxtCiudad
        '
        Me.TxtCiudad.Border.Class = "TextBoxBorder"
        Me.TxtCiudad.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCiudad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TxtCiudad.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.TxtCiudad.Location = New System.Drawing.Point(110, 124)
        Me.TxtCiudad.Name = "TxtCiudad"
        Me.TxtCiudad.Size = New System.Drawing.Size(200, 22)
        Me.TxtCiudad.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(290, 127)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Recepción"
        '
        'TxtRecepcion
        '
        Me.TxtRecepcion.Border.Class = "TextBoxBorder"
        Me.TxtRecepcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtRecepcion.Location = New System.Drawing.Point(400, 124)
        Me.TxtRecepcion.Name = "TxtRecepcion"
        Me.TxtRecepcion.Size = New System.Drawing.Size(260, 22)
        Me.TxtRecepcion.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 155)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Referencia"
        '
        'CmbTipoReferencia
        '
        Me.CmbTipoReferencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoReferencia.Items.AddRange(New Object() {"GUIA DE DESPACHO", "FACTURA"})
        Me.CmbTipoReferencia.Location = New System.Drawing.Point(110, 152)
        Me.CmbTipoReferencia.Name = "CmbTipoReferencia"
        Me.CmbTipoReferencia.Size = New System.Drawing.Size(140, 22)
        Me.CmbTipoReferencia.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(250, 155)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "N° Guía/Factura"
        '
        'TxtGuiaFactura
        '
        Me.TxtGuiaFactura.Border.Class = "TextBoxBorder"
        Me.TxtGuiaFactura.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtGuiaFactura.Location = New System.Drawing.Point(360, 152)
        Me.TxtGuiaFactura.Name = "TxtGuiaFactura"
        Me.TxtGuiaFactura.Size = New System.Drawing.Size(100, 22)
        Me.TxtGuiaFactura.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(430, 155)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "N° FMA"
        '
        'LibreTransito
        '
        Me.LibreTransito.Border.Class = "TextBoxBorder"
        Me.LibreTransito.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LibreTransito.Location = New System.Drawing.Point(540, 152)
        Me.LibreTransito.Name = "LibreTransito"
        Me.LibreTransito.Size = New System.Drawing.Size(120, 22)
        Me.LibreTransito.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 183)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Marca"
        '
        'TxtMarca
        '
        Me.TxtMarca.Border.Class = "TextBoxBorder"
        Me.TxtMarca.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtMarca.Location = New System.Drawing.Point(110, 180)
        Me.TxtMarca.Name = "TxtMarca"
        Me.TxtMarca.Size = New System.Drawing.Size(140, 22)
        Me.TxtMarca.TabIndex = 14
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(220, 183)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Corral"
        '
        'TxtCorral
        '
        Me.TxtCorral.Border.Class = "TextBoxBorder"
        Me.TxtCorral.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtCorral.Location = New System.Drawing.Point(330, 180)
        Me.TxtCorral.Name = "TxtCorral"
        Me.TxtCorral.Size = New System.Drawing.Size(100, 22)
        Me.TxtCorral.TabIndex = 15
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 211)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Observaciones"
        '
        'TxtObservaciones
        '
        Me.TxtObservaciones.Border.Class = "TextBoxBorder"
        Me.TxtObservaciones.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtObservaciones.Location = New System.Drawing.Point(110, 208)
        Me.TxtObservaciones.Name = "TxtObservaciones"
        Me.TxtObservaciones.Size = New System.Drawing.Size(550, 22)
        Me.TxtObservaciones.TabIndex = 16
        '
        'DgvProceso
        '
        Me.DgvProceso.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvProceso.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvProceso.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnLinea, Me.ColumnTipoAnimal, Me.ColumnCodigoProceso, Me.ColumnKgsInicial, Me.ColumnPrecioInicial, Me.ColumnTotalInicial, Me.ColumnCodigoInternoProceso, Me.ColumnKgsIzquierdo, Me.ColumnKgsDerecho, Me.ColumnKgsTotal, Me.ColumnCategoria, Me.ColumnClase, Me.ColumnCertificacion, Me.ColumnSaneamiento, Me.ColumnDecomiso, Me.ColumnObsIngreso, Me.ColumnObsProceso, Me.ColumnFechaFaena})
        Me.DgvProceso.Location = New System.Drawing.Point(10, 240)
        Me.DgvProceso.Name = "DgvProceso"
        Me.DgvProceso.Size = New System.Drawing.Size(760, 220)
        Me.DgvProceso.TabIndex = 17
        '
        'ColumnLinea
        '
        Me.ColumnLinea.HeaderText = "Línea"
        Me.ColumnLinea.Name = "ColumnLinea"
        Me.ColumnLinea.ReadOnly = True
        Me.ColumnLinea.Width = 40
        '
        'ColumnTipoAnimal
        '
        Me.ColumnTipoAnimal.HeaderText = "Tipo Animal"
        Me.ColumnTipoAnimal.Name = "ColumnTipoAnimal"
        Me.ColumnTipoAnimal.Width = 60
        '
        'ColumnCodigoProceso
        '
        Me.ColumnCodigoProceso.HeaderText = "Código"
        Me.ColumnCodigoProceso.Name = "ColumnCodigoProceso"
        Me.ColumnCodigoProceso.Width = 80
        '
        'ColumnKgsInicial
        '
        Me.ColumnKgsInicial.HeaderText = "Kgs"
        Me.ColumnKgsInicial.Name = "ColumnKgsInicial"
        Me.ColumnKgsInicial.Width = 60
        '
        'ColumnPrecioInicial
        '
        Me.ColumnPrecioInicial.HeaderText = "Precio"
        Me.ColumnPrecioInicial.Name = "ColumnPrecioInicial"
        Me.ColumnPrecioInicial.Width = 60
        '
        'ColumnTotalInicial
        '
        Me.ColumnTotalInicial.HeaderText = "Total"
        Me.ColumnTotalInicial.Name = "ColumnTotalInicial"
        Me.ColumnTotalInicial.Width = 70
        '
        'ColumnCodigoInternoProceso
        '
        Me.ColumnCodigoInternoProceso.HeaderText = "Cód. Interno"
        Me.ColumnCodigoInternoProceso.Name = "ColumnCodigoInternoProceso"
        Me.ColumnCodigoInternoProceso.Width = 80
        '
        'ColumnKgsIzquierdo
        '
        Me.ColumnKgsIzquierdo.HeaderText = "Kgs Izq."
        Me.ColumnKgsIzquierdo.Name = "ColumnKgsIzquierdo"
        Me.ColumnKgsIzquierdo.Width = 60
        '
        'ColumnKgsDerecho
        '
        Me.ColumnKgsDerecho.HeaderText = "Kgs Der."
        Me.ColumnKgsDerecho.Name = "ColumnKgsDerecho"
        Me.ColumnKgsDerecho.Width = 60
        '
        'ColumnKgsTotal
        '
        Me.ColumnKgsTotal.HeaderText = "Kgs Total"
        Me.ColumnKgsTotal.Name = "ColumnKgsTotal"
        Me.ColumnKgsTotal.Width = 60
        '
        'ColumnCategoria
        '
        Me.ColumnCategoria.HeaderText = "Categoría"
        Me.ColumnCategoria.Name = "ColumnCategoria"
        Me.ColumnCategoria.Width = 60
        '
        'ColumnClase
        '
        Me.ColumnClase.HeaderText = "Clase"
        Me.ColumnClase.Name = "ColumnClase"
        Me.ColumnClase.Width = 50
        '
        'ColumnCertificacion
        '
        Me.ColumnCertificacion.HeaderText = "Certificación"
        Me.ColumnCertificacion.Name = "ColumnCertificacion"
        Me.ColumnCertificacion.Width = 80
        '
        'ColumnSaneamiento
        '
        Me.ColumnSaneamiento.HeaderText = "Saneamiento"
        Me.ColumnSaneamiento.Name = "ColumnSaneamiento"
        Me.ColumnSaneamiento.Width = 70
        '
        'ColumnDecomiso
        '
        Me.ColumnDecomiso.HeaderText = "Decomiso"
        Me.ColumnDecomiso.Name = "ColumnDecomiso"
        Me.ColumnDecomiso.Width = 60
        '
        'ColumnObsIngreso
        '
        Me.ColumnObsIngreso.HeaderText = "Obs. Ingreso"
        Me.ColumnObsIngreso.Name = "ColumnObsIngreso"
        Me.ColumnObsIngreso.Width = 120
        '
        'ColumnObsProceso
        '
        Me.ColumnObsProceso.HeaderText = "Obs. Proceso"
        Me.ColumnObsProceso.Name = "ColumnObsProceso"
        Me.ColumnObsProceso.Width = 120
        '
        'ColumnFechaFaena
        '
        Me.ColumnFechaFaena.HeaderText = "Fecha Faena"
        Me.ColumnFechaFaena.Name = "ColumnFechaFaena"
        Me.ColumnFechaFaena.Width = 80
        '
        'DgvDeco
        '
        Me.DgvDeco.AllowUserToAddRows = False
        Me.DgvDeco.AllowUserToDeleteRows = False
        Me.DgvDeco.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvDeco.Location = New System.Drawing.Point(10, 470)
        Me.DgvDeco.Name = "DgvDeco"
        Me.DgvDeco.RowHeadersVisible = False
        Me.DgvDeco.Size = New System.Drawing.Size(760, 50)
        Me.DgvDeco.TabIndex = 18
        '
        'BtnGrabar
        '
        Me.BtnGrabar.Location = New System.Drawing.Point(670, 530)
        Me.BtnGrabar.Name = "BtnGrabar"
        Me.BtnGrabar.Size = New System.Drawing.Size(100, 26)
        Me.BtnGrabar.TabIndex = 19
        Me.BtnGrabar.Text = "Grabar"
        '
        'BtnFacturar
        '
        Me.BtnFacturar.Location = New System.Drawing.Point(560, 530)
        Me.BtnFacturar.Name = "BtnFacturar"
        Me.BtnFacturar.Size = New System.Drawing.Size(100, 26)
        Me.BtnFacturar.TabIndex = 22
        Me.BtnFacturar.Text = "Facturar"
        '
        'BtnParteEntrada
        '
        Me.BtnParteEntrada.Location = New System.Drawing.Point(10, 530)
        Me.BtnParteEntrada.Name = "BtnParteEntrada"
        Me.BtnParteEntrada.Size = New System.Drawing.Size(100, 26)
        Me.BtnParteEntrada.TabIndex = 20
        Me.BtnParteEntrada.Text = "Parte Entrada"
        '
        'TxtParteEntrada
        '
        Me.TxtParteEntrada.Border.Class = "TextBoxBorder"
        Me.TxtParteEntrada.Location = New System.Drawing.Point(115, 532)
        Me.TxtParteEntrada.Name = "TxtParteEntrada"
        Me.TxtParteEntrada.ReadOnly = True
        Me.TxtParteEntrada.Size = New System.Drawing.Size(100, 22)
        Me.TxtParteEntrada.TabIndex = 21
        '
        'FrmMovimiento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 565)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtCorrelativo, Me.Label2, Me.DtpFechaIngreso, Me.Label3, Me.CmbDestino, Me.Label4, Me.TxtRut, Me.Label5, Me.TxtNombre, Me.Label6, Me.ComboBoxtIPOoRIGEN, Me.Label7, Me.CmbOrigenPredioFeria, Me.Label8, Me.CmbRegion, Me.Label9, Me.CmbComcte, Me.Label10, Me.TxtCiudad, Me.Label11, Me.TxtRecepcion, Me.Label12, Me.CmbTipoReferencia, Me.Label13, Me.TxtGuiaFactura, Me.Label14, Me.LibreTransito, Me.Label15, Me.TxtMarca, Me.Label16, Me.TxtCorral, Me.Label17, Me.TxtObservaciones, Me.DgvProceso, Me.DgvDeco, Me.BtnGrabar})
        Me.Controls.Add(Me.BtnFacturar)
        Me.Controls.Add(Me.BtnParteEntrada)
        Me.Controls.Add(Me.TxtParteEntrada)
        Me.Name = "FrmMovimiento"
        Me.Text = "Movimiento de Animales"
        CType(Me.DgvProceso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvDeco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtCorrelativo As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpFechaIngreso As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbDestino As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtRut As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtNombre As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxtIPOoRIGEN As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbOrigenPredioFeria As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbRegion As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbComcte As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtCiudad As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtRecepcion As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CmbTipoReferencia As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtGuiaFactura As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LibreTransito As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMarca As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtCorral As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtObservaciones As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DgvProceso As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents ColumnLinea As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnTipoAnimal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnCodigoProceso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnKgsInicial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnPrecioInicial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnTotalInicial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnCodigoInternoProceso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnKgsIzquierdo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnKgsDerecho As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnKgsTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnCategoria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnClase As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnCertificacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnSaneamiento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnDecomiso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnObsIngreso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnObsProceso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnFechaFaena As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DgvDeco As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents BtnGrabar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents BtnFacturar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents BtnParteEntrada As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TxtParteEntrada As DevComponents.DotNetBar.Controls.TextBoxX
End Class
