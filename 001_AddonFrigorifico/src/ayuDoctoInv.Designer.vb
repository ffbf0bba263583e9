<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ayuDoctoInv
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
        Me.dgvAyuda = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.TxtFicha = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.LblInfo = New DevComponents.DotNetBar.LabelItem()
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvAyuda
        '
        Me.dgvAyuda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAyuda.Location = New System.Drawing.Point(2, 4)
        Me.dgvAyuda.Name = "dgvAyuda"
        Me.dgvAyuda.Size = New System.Drawing.Size(482, 300)
        Me.dgvAyuda.TabIndex = 0
        '
        'TxtFicha
        '
        Me.TxtFicha.Border.Class = "TextBoxBorder"
        Me.TxtFicha.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TxtFicha.ButtonCustom.Image = My.Resources.Resources.Drop16
        Me.TxtFicha.ButtonCustom.Shortcut = DevComponents.DotNetBar.eShortcut.F3
        Me.TxtFicha.ButtonCustom.Visible = True
        Me.TxtFicha.Location = New System.Drawing.Point(2, 310)
        Me.TxtFicha.Name = "TxtFicha"
        Me.TxtFicha.Size = New System.Drawing.Size(104, 22)
        Me.TxtFicha.TabIndex = 1
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        Me.Bar1.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LblInfo})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(486, 20)
        Me.Bar1.Stretch = True
        Me.Bar1.TabIndex = 2
        Me.Bar1.TabStop = False
        '
        'LblInfo
        '
        Me.LblInfo.Name = "LblInfo"
        '
        'ayuDoctoInv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(486, 358)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.TxtFicha)
        Me.Controls.Add(Me.dgvAyuda)
        Me.EnableGlass = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ayuDoctoInv"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Movimientos"
        CType(Me.dgvAyuda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvAyuda As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents TxtFicha As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents LblInfo As DevComponents.DotNetBar.LabelItem
End Class
