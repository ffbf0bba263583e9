<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GeneracionParteEntrada
    Inherits DevComponents.DotNetBar.OfficeForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DgvDetalle = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.ColumnLineaOrigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnTipoOrigen = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColumnCategoria = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Columncodbus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OrigenColumnCantidad = New DevComponents.DotNetBar.Controls.DataGridViewDoubleInputColumn()
        Me.IngresoColumnPrecio = New DevComponents.DotNetBar.Controls.DataGridViewDoubleInputColumn()
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX()
        Me.CmbCodbod = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        CType(Me.DgvDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DgvDetalle
        '
        Me.DgvDetalle.AllowUserToResizeRows = False
        Me.DgvDetalle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvDetalle.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DgvDetalle.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvDetalle.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnLineaOrigen, Me.ColumnTipoOrigen, Me.ColumnCategoria, Me.Columncodbus, Me.ColumnDescripcion, Me.OrigenColumnCantidad, Me.IngresoColumnPrecio})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvDetalle.DefaultCellStyle = DataGridViewCellStyle2
        Me.DgvDetalle.EnableHeadersVisualStyles = False
        Me.DgvDetalle.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.DgvDetalle.Location = New System.Drawing.Point(0, 39)
        Me.DgvDetalle.Name = "DgvDetalle"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvDetalle.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DgvDetalle.RowHeadersVisible = False
        Me.DgvDetalle.Size = New System.Drawing.Size(717, 327)
        Me.DgvDetalle.TabIndex = 3
        '
        'ColumnLineaOrigen
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ColumnLineaOrigen.DefaultCellStyle = DataGridViewCellStyle4
        Me.ColumnLineaOrigen.HeaderText = "#"
        Me.ColumnLineaOrigen.Name = "ColumnLineaOrigen"
        Me.ColumnLineaOrigen.ReadOnly = True
        Me.ColumnLineaOrigen.Width = 30
        '
        'ColumnTipoOrigen
        '
        Me.ColumnTipoOrigen.HeaderText = "Tipo"
        Me.ColumnTipoOrigen.Name = "ColumnTipoOrigen"
        Me.ColumnTipoOrigen.Width = 80
        '
        'ColumnCategoria
        '
        Me.ColumnCategoria.HeaderText = "Categoria"
        Me.ColumnCategoria.Name = "ColumnCategoria"
        Me.ColumnCategoria.Width = 80
        '
        'Columncodbus
        '
        Me.Columncodbus.HeaderText = "Columncodbus"
        Me.Columncodbus.Name = "Columncodbus"
        '
        'ColumnDescripcion
        '
        Me.ColumnDescripcion.HeaderText = "ColumnDescripcion"
        Me.ColumnDescripcion.Name = "ColumnDescripcion"
        Me.ColumnDescripcion.Width = 200
        '
        'OrigenColumnCantidad
        '
        Me.OrigenColumnCantidad.BackgroundStyle.BackColor = System.Drawing.SystemColors.Window
        Me.OrigenColumnCantidad.BackgroundStyle.Class = "DataGridViewNumericBorder"
        Me.OrigenColumnCantidad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OrigenColumnCantidad.BackgroundStyle.TextColor = System.Drawing.SystemColors.WindowText
        Me.OrigenColumnCantidad.HeaderText = "Cantidad"
        Me.OrigenColumnCantidad.Increment = 1.0R
        Me.OrigenColumnCantidad.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Left
        Me.OrigenColumnCantidad.Name = "OrigenColumnCantidad"
        '
        'IngresoColumnPrecio
        '
        Me.IngresoColumnPrecio.BackgroundStyle.BackColor = System.Drawing.SystemColors.Window
        Me.IngresoColumnPrecio.BackgroundStyle.Class = "DataGridViewNumericBorder"
        Me.IngresoColumnPrecio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IngresoColumnPrecio.BackgroundStyle.TextColor = System.Drawing.SystemColors.WindowText
        Me.IngresoColumnPrecio.HeaderText = "Precio"
        Me.IngresoColumnPrecio.Increment = 1.0R
        Me.IngresoColumnPrecio.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Left
        Me.IngresoColumnPrecio.Name = "IngresoColumnPrecio"
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.ButtonX1.Location = New System.Drawing.Point(643, 374)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(73, 23)
        Me.ButtonX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX1.TabIndex = 4
        Me.ButtonX1.Text = "Generar"
        '
        'CmbCodbod
        '
        Me.CmbCodbod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodbod.FormattingEnabled = True
        Me.CmbCodbod.Location = New System.Drawing.Point(53, 12)
        Me.CmbCodbod.Name = "CmbCodbod"
        Me.CmbCodbod.Size = New System.Drawing.Size(266, 21)
        Me.CmbCodbod.TabIndex = 19
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(3, 15)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 14)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Bodega"
        '
        'GeneracionParteEntrada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 405)
        Me.Controls.Add(Me.CmbCodbod)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.ButtonX1)
        Me.Controls.Add(Me.DgvDetalle)
        Me.Name = "GeneracionParteEntrada"
        Me.Text = "GeneracionParteEntrada"
        CType(Me.DgvDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DgvDetalle As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents ColumnLineaOrigen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnTipoOrigen As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColumnCategoria As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Columncodbus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OrigenColumnCantidad As DevComponents.DotNetBar.Controls.DataGridViewDoubleInputColumn
    Friend WithEvents IngresoColumnPrecio As DevComponents.DotNetBar.Controls.DataGridViewDoubleInputColumn
    Friend WithEvents ButtonX1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CmbCodbod As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class
