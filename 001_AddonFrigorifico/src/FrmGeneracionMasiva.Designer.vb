<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmGeneracionMasiva
    Inherits DevComponents.DotNetBar.Office2007Form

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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtRut = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.BtnBuscar = New DevComponents.DotNetBar.ButtonX()
        Me.DgvMovimientos = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.ColumnSeleccion = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnCorrelativo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnFecha = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnDestino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtnFacturar = New DevComponents.DotNetBar.ButtonX()
        CType(Me.DgvMovimientos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Rut Cliente"
        '
        'TxtRut
        '
        Me.TxtRut.Location = New System.Drawing.Point(90, 12)
        Me.TxtRut.Name = "TxtRut"
        Me.TxtRut.Size = New System.Drawing.Size(120, 20)
        Me.TxtRut.TabIndex = 0
        '
        'BtnBuscar
        '
        Me.BtnBuscar.Location = New System.Drawing.Point(220, 10)
        Me.BtnBuscar.Name = "BtnBuscar"
        Me.BtnBuscar.Size = New System.Drawing.Size(80, 24)
        Me.BtnBuscar.TabIndex = 1
        Me.BtnBuscar.Text = "Buscar"
        '
        'DgvMovimientos
        '
        Me.DgvMovimientos.AllowUserToAddRows = False
        Me.DgvMovimientos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnSeleccion, Me.ColumnCorrelativo, Me.ColumnFecha, Me.ColumnDestino})
        Me.DgvMovimientos.Location = New System.Drawing.Point(12, 42)
        Me.DgvMovimientos.Name = "DgvMovimientos"
        Me.DgvMovimientos.RowHeadersVisible = False
        Me.DgvMovimientos.Size = New System.Drawing.Size(420, 250)
        Me.DgvMovimientos.TabIndex = 2
        '
        'ColumnSeleccion
        '
        Me.ColumnSeleccion.HeaderText = "Facturar"
        Me.ColumnSeleccion.Name = "ColumnSeleccion"
        Me.ColumnSeleccion.Width = 60
        '
        'ColumnCorrelativo
        '
        Me.ColumnCorrelativo.HeaderText = "Movimiento"
        Me.ColumnCorrelativo.Name = "ColumnCorrelativo"
        Me.ColumnCorrelativo.ReadOnly = True
        '
        'ColumnFecha
        '
        Me.ColumnFecha.HeaderText = "Fecha"
        Me.ColumnFecha.Name = "ColumnFecha"
        Me.ColumnFecha.ReadOnly = True
        '
        'ColumnDestino
        '
        Me.ColumnDestino.HeaderText = "Destino"
        Me.ColumnDestino.Name = "ColumnDestino"
        Me.ColumnDestino.ReadOnly = True
        '
        'BtnFacturar
        '
        Me.BtnFacturar.Location = New System.Drawing.Point(332, 300)
        Me.BtnFacturar.Name = "BtnFacturar"
        Me.BtnFacturar.Size = New System.Drawing.Size(100, 26)
        Me.BtnFacturar.TabIndex = 3
        Me.BtnFacturar.Text = "Facturar"
        '
        'FrmGeneracionMasiva
        '
        Me.ClientSize = New System.Drawing.Size(444, 336)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtRut)
        Me.Controls.Add(Me.BtnBuscar)
        Me.Controls.Add(Me.DgvMovimientos)
        Me.Controls.Add(Me.BtnFacturar)
        Me.Name = "FrmGeneracionMasiva"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Facturación Masiva"
        CType(Me.DgvMovimientos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtRut As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents BtnBuscar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents DgvMovimientos As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents ColumnSeleccion As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnCorrelativo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnFecha As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnDestino As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtnFacturar As DevComponents.DotNetBar.ButtonX
End Class
