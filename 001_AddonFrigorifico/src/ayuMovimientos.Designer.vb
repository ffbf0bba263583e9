<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ayuMovimientos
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TxtFicha = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TxtNombress = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.dgvAyuda = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BtnEliminar = New System.Windows.Forms.Button()
        Me.BtnNuevo = New System.Windows.Forms.Button()
        Me.BtnEditar = New System.Windows.Forms.Button()
        Me.TxtRut = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.LblInfo = New DevComponents.DotNetBar.LabelItem()
        Me.CmbDestino = New System.Windows.Forms.ComboBox()
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtFicha
        '
        '
        '
        '
        Me.TxtFicha.Border.Class = "TextBoxBorder"
        Me.TxtFicha.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtFicha.ButtonCustom.Image = My.Resources.Resources.Drop16
        Me.TxtFicha.ButtonCustom.Shortcut = DevComponents.DotNetBar.eShortcut.F3
        Me.TxtFicha.ButtonCustom.Visible = True
        Me.TxtFicha.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtFicha.Location = New System.Drawing.Point(2, 339)
        Me.TxtFicha.Name = "TxtFicha"
        Me.TxtFicha.Size = New System.Drawing.Size(104, 22)
        Me.TxtFicha.TabIndex = 1
        '
        'TxtNombress
        '
        '
        '
        '
        Me.TxtNombress.Border.Class = "TextBoxBorder"
        Me.TxtNombress.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtNombress.ButtonCustom.Image = My.Resources.Resources.Drop16
        Me.TxtNombress.ButtonCustom.Shortcut = DevComponents.DotNetBar.eShortcut.F3
        Me.TxtNombress.ButtonCustom.Visible = True
        Me.TxtNombress.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtNombress.Location = New System.Drawing.Point(335, 339)
        Me.TxtNombress.Name = "TxtNombress"
        Me.TxtNombress.Size = New System.Drawing.Size(449, 22)
        Me.TxtNombress.TabIndex = 3
        '
        'dgvAyuda
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAyuda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvAyuda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAyuda.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAyuda.DefaultCellStyle = DataGridViewCellStyle25
        Me.dgvAyuda.EnableHeadersVisualStyles = False
        Me.dgvAyuda.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.dgvAyuda.Location = New System.Drawing.Point(2, 4)
        Me.dgvAyuda.Name = "dgvAyuda"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAyuda.RowHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.dgvAyuda.Size = New System.Drawing.Size(782, 329)
        Me.dgvAyuda.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripMenuItem, Me.EditarToolStripMenuItem, Me.EliminarToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(118, 70)
        '
        'NuevoToolStripMenuItem
        '
        Me.NuevoToolStripMenuItem.Name = "NuevoToolStripMenuItem"
        Me.NuevoToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.NuevoToolStripMenuItem.Text = "Nuevo"
        '
        'EditarToolStripMenuItem
        '
        Me.EditarToolStripMenuItem.Name = "EditarToolStripMenuItem"
        Me.EditarToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.EditarToolStripMenuItem.Text = "Editar"
        '
        'EliminarToolStripMenuItem
        '
        Me.EliminarToolStripMenuItem.Name = "EliminarToolStripMenuItem"
        Me.EliminarToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.EliminarToolStripMenuItem.Text = "Eliminar"
        '
        'BtnEliminar
        '
        Me.BtnEliminar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnEliminar.Location = New System.Drawing.Point(648, 367)
        Me.BtnEliminar.Name = "BtnEliminar"
        Me.BtnEliminar.Size = New System.Drawing.Size(85, 22)
        Me.BtnEliminar.TabIndex = 6
        Me.BtnEliminar.TabStop = False
        Me.BtnEliminar.Text = "Eliminar"
        Me.BtnEliminar.UseVisualStyleBackColor = True
        '
        'BtnNuevo
        '
        Me.BtnNuevo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnNuevo.Location = New System.Drawing.Point(447, 367)
        Me.BtnNuevo.Name = "BtnNuevo"
        Me.BtnNuevo.Size = New System.Drawing.Size(99, 22)
        Me.BtnNuevo.TabIndex = 4
        Me.BtnNuevo.TabStop = False
        Me.BtnNuevo.Text = "Nuevo "
        Me.BtnNuevo.UseVisualStyleBackColor = True
        '
        'BtnEditar
        '
        Me.BtnEditar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnEditar.Location = New System.Drawing.Point(552, 367)
        Me.BtnEditar.Name = "BtnEditar"
        Me.BtnEditar.Size = New System.Drawing.Size(90, 22)
        Me.BtnEditar.TabIndex = 5
        Me.BtnEditar.TabStop = False
        Me.BtnEditar.Text = "Editar"
        Me.BtnEditar.UseVisualStyleBackColor = True
        '
        'TxtRut
        '
        '
        '
        '
        Me.TxtRut.Border.Class = "TextBoxBorder"
        Me.TxtRut.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtRut.ButtonCustom.Image = My.Resources.Resources.Drop16
        Me.TxtRut.ButtonCustom.Shortcut = DevComponents.DotNetBar.eShortcut.F3
        Me.TxtRut.ButtonCustom.Visible = True
        Me.TxtRut.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtRut.Location = New System.Drawing.Point(235, 339)
        Me.TxtRut.Name = "TxtRut"
        Me.TxtRut.Size = New System.Drawing.Size(100, 22)
        Me.TxtRut.TabIndex = 2
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        Me.Bar1.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LblInfo})
        Me.Bar1.Location = New System.Drawing.Point(0, 367)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(796, 20)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabIndex = 7
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'LblInfo
        '
        Me.LblInfo.Name = "LblInfo"
        Me.LblInfo.Text = "LabelItem1"
        '
        'CmbDestino
        '
        Me.CmbDestino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDestino.FormattingEnabled = True
        Me.CmbDestino.Items.AddRange(New Object() {"TODOS", "INTERNO", "CLIENTE"})
        Me.CmbDestino.Location = New System.Drawing.Point(112, 340)
        Me.CmbDestino.Name = "CmbDestino"
        Me.CmbDestino.Size = New System.Drawing.Size(103, 21)
        Me.CmbDestino.TabIndex = 8
        '
        'ayuMovimientos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(796, 387)
        Me.Controls.Add(Me.CmbDestino)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.TxtRut)
        Me.Controls.Add(Me.BtnEditar)
        Me.Controls.Add(Me.BtnNuevo)
        Me.Controls.Add(Me.dgvAyuda)
        Me.Controls.Add(Me.BtnEliminar)
        Me.Controls.Add(Me.TxtNombress)
        Me.Controls.Add(Me.TxtFicha)
        Me.EnableGlass = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(802, 411)
        Me.MinimumSize = New System.Drawing.Size(802, 411)
        Me.Name = "ayuMovimientos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Documentos"
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TxtFicha As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TxtNombress As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents dgvAyuda As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents BtnEliminar As System.Windows.Forms.Button
    Friend WithEvents BtnNuevo As System.Windows.Forms.Button
    Friend WithEvents BtnEditar As System.Windows.Forms.Button
    Friend WithEvents TxtRut As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents LblInfo As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NuevoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmbDestino As System.Windows.Forms.ComboBox
End Class
