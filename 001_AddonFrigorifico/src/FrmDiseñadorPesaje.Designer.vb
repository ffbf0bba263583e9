<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDiseñadorPesaje
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.StiDesignerControl1 = New Stimulsoft.Report.Design.StiDesignerControl()
        Me.SuspendLayout()
        '
        'StiDesignerControl1
        '
        Me.StiDesignerControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.StiDesignerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StiDesignerControl1.Location = New System.Drawing.Point(0, 0)
        Me.StiDesignerControl1.Name = "StiDesignerControl1"
        Me.StiDesignerControl1.ShowToolbarDockStyle = True
        Me.StiDesignerControl1.ShowToolbarTools = True
        Me.StiDesignerControl1.Size = New System.Drawing.Size(990, 562)
        Me.StiDesignerControl1.TabIndex = 0
        '
        'FrmDiseñadorPesaje
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 562)
        Me.Controls.Add(Me.StiDesignerControl1)
        Me.DoubleBuffered = True
        Me.Name = "FrmDiseñadorPesaje"
        Me.Text = "Diseñador Pesaje"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StiDesignerControl1 As Stimulsoft.Report.Design.StiDesignerControl
End Class
