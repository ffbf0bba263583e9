<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrdenFaena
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
        Me.LblNumeroOrden = New System.Windows.Forms.Label()
        Me.TxtNumeroOrden = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LblFechaOrden = New System.Windows.Forms.Label()
        Me.DtpFechaOrden = New System.Windows.Forms.DateTimePicker()
        Me.LblTipoAnimal = New System.Windows.Forms.Label()
        Me.CmbTipoAnimal = New System.Windows.Forms.ComboBox()
        Me.DgvAnimales = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.ColumnCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnCorrelativo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnLinea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnRut = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnCodigoInterno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtnGrabar = New DevComponents.DotNetBar.ButtonX()
        CType(Me.DgvAnimales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblNumeroOrden
        '
        Me.LblNumeroOrden.AutoSize = True
        Me.LblNumeroOrden.Location = New System.Drawing.Point(10, 13)
        Me.LblNumeroOrden.Name = "LblNumeroOrden"
        Me.LblNumeroOrden.Text = "N° Orden"
        '
        'TxtNumeroOrden
        '
        Me.TxtNumeroOrden.Location = New System.Drawing.Point(70, 10)
        Me.TxtNumeroOrden.Name = "TxtNumeroOrden"
        Me.TxtNumeroOrden.ReadOnly = True
        Me.TxtNumeroOrden.Size = New System.Drawing.Size(80, 20)
        Me.TxtNumeroOrden.TabIndex = 0
        '
        'LblFechaOrden
        '
        Me.LblFechaOrden.AutoSize = True
        Me.LblFechaOrden.Location = New System.Drawing.Point(165, 13)
        Me.LblFechaOrden.Name = "LblFechaOrden"
        Me.LblFechaOrden.Text = "Fecha"
        '
        'DtpFechaOrden
        '
        Me.DtpFechaOrden.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpFechaOrden.Location = New System.Drawing.Point(210, 10)
        Me.DtpFechaOrden.Name = "DtpFechaOrden"
        Me.DtpFechaOrden.Size = New System.Drawing.Size(100, 20)
        Me.DtpFechaOrden.TabIndex = 1
        '
        'LblTipoAnimal
        '
        Me.LblTipoAnimal.AutoSize = True
        Me.LblTipoAnimal.Location = New System.Drawing.Point(325, 13)
        Me.LblTipoAnimal.Name = "LblTipoAnimal"
        Me.LblTipoAnimal.Text = "Tipo Animal"
        '
        'CmbTipoAnimal
        '
        Me.CmbTipoAnimal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoAnimal.Location = New System.Drawing.Point(400, 10)
        Me.CmbTipoAnimal.Name = "CmbTipoAnimal"
        Me.CmbTipoAnimal.Size = New System.Drawing.Size(170, 21)
        Me.CmbTipoAnimal.TabIndex = 2
        '
        'DgvAnimales
        '
        Me.DgvAnimales.AllowUserToAddRows = False
        Me.DgvAnimales.AllowUserToDeleteRows = False
        Me.DgvAnimales.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvAnimales.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnCheck, Me.ColumnCorrelativo, Me.ColumnLinea, Me.ColumnRut, Me.ColumnNombre, Me.ColumnCodigoInterno})
        Me.DgvAnimales.Location = New System.Drawing.Point(10, 40)
        Me.DgvAnimales.Name = "DgvAnimales"
        Me.DgvAnimales.RowHeadersVisible = False
        Me.DgvAnimales.Size = New System.Drawing.Size(560, 260)
        Me.DgvAnimales.TabIndex = 3
        '
        'ColumnCheck
        '
        Me.ColumnCheck.HeaderText = "En Orden"
        Me.ColumnCheck.Name = "ColumnCheck"
        Me.ColumnCheck.Width = 60
        '
        'ColumnCorrelativo
        '
        Me.ColumnCorrelativo.HeaderText = "Movimiento"
        Me.ColumnCorrelativo.Name = "ColumnCorrelativo"
        Me.ColumnCorrelativo.ReadOnly = True
        Me.ColumnCorrelativo.Width = 75
        '
        'ColumnLinea
        '
        Me.ColumnLinea.HeaderText = "Línea"
        Me.ColumnLinea.Name = "ColumnLinea"
        Me.ColumnLinea.ReadOnly = True
        Me.ColumnLinea.Width = 40
        '
        'ColumnRut
        '
        Me.ColumnRut.HeaderText = "Rut"
        Me.ColumnRut.Name = "ColumnRut"
        Me.ColumnRut.ReadOnly = True
        Me.ColumnRut.Width = 75
        '
        'ColumnNombre
        '
        Me.ColumnNombre.HeaderText = "Cliente"
        Me.ColumnNombre.Name = "ColumnNombre"
        Me.ColumnNombre.ReadOnly = True
        Me.ColumnNombre.Width = 200
        '
        'ColumnCodigoInterno
        '
        Me.ColumnCodigoInterno.HeaderText = "Cód. Interno"
        Me.ColumnCodigoInterno.Name = "ColumnCodigoInterno"
        Me.ColumnCodigoInterno.Width = 90
        '
        'BtnGrabar
        '
        Me.BtnGrabar.Location = New System.Drawing.Point(470, 310)
        Me.BtnGrabar.Name = "BtnGrabar"
        Me.BtnGrabar.Size = New System.Drawing.Size(100, 26)
        Me.BtnGrabar.TabIndex = 4
        Me.BtnGrabar.Text = "Grabar"
        '
        'FrmOrdenFaena
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 345)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LblNumeroOrden, Me.TxtNumeroOrden, Me.LblFechaOrden, Me.DtpFechaOrden, Me.LblTipoAnimal, Me.CmbTipoAnimal, Me.DgvAnimales, Me.BtnGrabar})
        Me.EnableGlass = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmOrdenFaena"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orden de Faena"
        CType(Me.DgvAnimales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblNumeroOrden As System.Windows.Forms.Label
    Friend WithEvents TxtNumeroOrden As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LblFechaOrden As System.Windows.Forms.Label
    Friend WithEvents DtpFechaOrden As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblTipoAnimal As System.Windows.Forms.Label
    Friend WithEvents CmbTipoAnimal As System.Windows.Forms.ComboBox
    Friend WithEvents DgvAnimales As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents ColumnCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnCorrelativo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnLinea As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnRut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnNombre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnCodigoInterno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtnGrabar As DevComponents.DotNetBar.ButtonX
End Class
