<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrediosFerias
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPrediosFerias))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TxtbusId = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.TxtbusDescripcion = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.dgvAyuda = New DevComponents.DotNetBar.Controls.DataGridViewX
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EliminarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BtnEliminar = New System.Windows.Forms.Button
        Me.BtnNuevo = New System.Windows.Forms.Button
        Me.Bar1 = New DevComponents.DotNetBar.Bar
        Me.LblInfo = New DevComponents.DotNetBar.LabelItem
        Me.ColumnCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnComuna = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.ColumnRegion = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.ColumnCiudad = New DevComponents.DotNetBar.Controls.DataGridViewTextBoxDropDownColumn
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtbusId
        '
        Me.TxtbusId.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.TxtbusId.Border.Class = "TextBoxBorder"
        Me.TxtbusId.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TxtbusId.ButtonCustom.Image = CType(resources.GetObject("TxtbusId.ButtonCustom.Image"), System.Drawing.Image)
        Me.TxtbusId.ButtonCustom.Shortcut = DevComponents.DotNetBar.eShortcut.Del
        Me.TxtbusId.ButtonCustom.Visible = True
        Me.TxtbusId.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtbusId.Location = New System.Drawing.Point(2, 340)
        Me.TxtbusId.Name = "TxtbusId"
        Me.TxtbusId.Size = New System.Drawing.Size(104, 22)
        Me.TxtbusId.TabIndex = 1
        '
        'TxtbusDescripcion
        '
        Me.TxtbusDescripcion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.TxtbusDescripcion.Border.Class = "TextBoxBorder"
        Me.TxtbusDescripcion.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.TxtbusDescripcion.ButtonCustom.Image = CType(resources.GetObject("TxtbusDescripcion.ButtonCustom.Image"), System.Drawing.Image)
        Me.TxtbusDescripcion.ButtonCustom.Shortcut = DevComponents.DotNetBar.eShortcut.Del
        Me.TxtbusDescripcion.ButtonCustom.Visible = True
        Me.TxtbusDescripcion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtbusDescripcion.Location = New System.Drawing.Point(112, 340)
        Me.TxtbusDescripcion.Name = "TxtbusDescripcion"
        Me.TxtbusDescripcion.Size = New System.Drawing.Size(345, 22)
        Me.TxtbusDescripcion.TabIndex = 3
        '
        'dgvAyuda
        '
        Me.dgvAyuda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAyuda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvAyuda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAyuda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnCodigo, Me.ColumnDescripcion, Me.ColumnComuna, Me.ColumnRegion, Me.ColumnCiudad})
        Me.dgvAyuda.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAyuda.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAyuda.EnableHeadersVisualStyles = False
        Me.dgvAyuda.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.dgvAyuda.Location = New System.Drawing.Point(2, 4)
        Me.dgvAyuda.Name = "dgvAyuda"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAyuda.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAyuda.RowHeadersVisible = False
        Me.dgvAyuda.Size = New System.Drawing.Size(830, 330)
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
        Me.BtnEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnEliminar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnEliminar.Location = New System.Drawing.Point(747, 340)
        Me.BtnEliminar.Name = "BtnEliminar"
        Me.BtnEliminar.Size = New System.Drawing.Size(85, 22)
        Me.BtnEliminar.TabIndex = 6
        Me.BtnEliminar.TabStop = False
        Me.BtnEliminar.Text = "Guardar Cambios"
        Me.BtnEliminar.UseVisualStyleBackColor = True
        '
        'BtnNuevo
        '
        Me.BtnNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnNuevo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnNuevo.Location = New System.Drawing.Point(463, 340)
        Me.BtnNuevo.Name = "BtnNuevo"
        Me.BtnNuevo.Size = New System.Drawing.Size(99, 22)
        Me.BtnNuevo.TabIndex = 4
        Me.BtnNuevo.TabStop = False
        Me.BtnNuevo.Text = "Filtrar"
        Me.BtnNuevo.UseVisualStyleBackColor = True
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        Me.Bar1.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LblInfo})
        Me.Bar1.Location = New System.Drawing.Point(0, 370)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(832, 20)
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
        'ColumnCodigo
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ColumnCodigo.DefaultCellStyle = DataGridViewCellStyle3
        Me.ColumnCodigo.HeaderText = "Codigo"
        Me.ColumnCodigo.Name = "ColumnCodigo"
        '
        'ColumnDescripcion
        '
        Me.ColumnDescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnDescripcion.HeaderText = "Descripcion"
        Me.ColumnDescripcion.Name = "ColumnDescripcion"
        '
        'ColumnComuna
        '
        Me.ColumnComuna.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.ColumnComuna.DisplayStyleForCurrentCellOnly = True
        Me.ColumnComuna.HeaderText = "Comuna"
        Me.ColumnComuna.Name = "ColumnComuna"
        Me.ColumnComuna.Width = 150
        '
        'ColumnRegion
        '
        Me.ColumnRegion.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.ColumnRegion.DisplayStyleForCurrentCellOnly = True
        Me.ColumnRegion.HeaderText = "Región"
        Me.ColumnRegion.Name = "ColumnRegion"
        Me.ColumnRegion.ReadOnly = True
        Me.ColumnRegion.Width = 150
        '
        'ColumnCiudad
        '
        Me.ColumnCiudad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ColumnCiudad.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ColumnCiudad.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.ColumnCiudad.BackgroundStyle.Class = "DataGridViewIpAddressBorder"
        Me.ColumnCiudad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ColumnCiudad.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ColumnCiudad.HeaderText = "Ciudad"
        Me.ColumnCiudad.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ColumnCiudad.Name = "ColumnCiudad"
        Me.ColumnCiudad.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ColumnCiudad.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnCiudad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ColumnCiudad.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnCiudad.Text = ""
        Me.ColumnCiudad.Width = 150
        '
        'FrmPrediosFerias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(832, 390)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.BtnNuevo)
        Me.Controls.Add(Me.dgvAyuda)
        Me.Controls.Add(Me.BtnEliminar)
        Me.Controls.Add(Me.TxtbusDescripcion)
        Me.Controls.Add(Me.TxtbusId)
        Me.EnableGlass = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(838, 418)
        Me.Name = "FrmPrediosFerias"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cargos"
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TxtbusId As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TxtbusDescripcion As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents dgvAyuda As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents BtnEliminar As System.Windows.Forms.Button
    Friend WithEvents BtnNuevo As System.Windows.Forms.Button
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents LblInfo As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NuevoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnCodigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnComuna As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColumnRegion As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColumnCiudad As DevComponents.DotNetBar.Controls.DataGridViewTextBoxDropDownColumn
End Class
