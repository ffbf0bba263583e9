''' <summary>
''' Mass invoicing: lists the movements of one customer still open (state below 2 CERRADO); the
''' ones ticked go together into one FrmGeneracionFactura (Tag {"1"}), which reads tablaodepa and
''' destino here and calls ActualizaDocumentos once saved.
''' </summary>
Public Class FrmGeneracionMasiva
    ''' <summary>ODEPA reference price per animal type and category.</summary>
    Public tablaodepa As New DataTable
    ''' <summary>The movements' destination as FrmMovimiento's CmbDestino index (0 INTERNO, 1 CLIENTE).</summary>
    Public destino As Integer
    Private factura As FrmGeneracionFactura

    Private Sub BtnBuscar_Click(sender As Object, e As EventArgs) Handles BtnBuscar.Click
        Buscar()
    End Sub

    Private Sub Buscar()
        DgvMovimientos.Rows.Clear()
        If Not IsNumeric(TxtRut.Text) Then Exit Sub
        For Each dr As DataRow In Tabla("SELECT correlativo, fechaingreso, destino FROM addFrigMovAnimalEnc WHERE rut = @p0 AND ISNULL(estado,0) < 2 ORDER BY correlativo", CLng(TxtRut.Text)).Rows
            DgvMovimientos.Rows.Add(False, dr("correlativo"), If(IsDBNull(dr("fechaingreso")), "", CDate(dr("fechaingreso")).ToShortDateString), IIf(Val(dr("destino") & "") = 2, "CLIENTE", "INTERNO"))
        Next
    End Sub

    Private Sub BtnFacturar_Click(sender As Object, e As EventArgs) Handles BtnFacturar.Click
        Dim correlativos As New List(Of Long)
        For Each fila As DataGridViewRow In DgvMovimientos.Rows
            If CBool(fila.Cells(ColumnSeleccion.Index).Value) Then
                correlativos.Add(fila.Cells(ColumnCorrelativo.Index).Value)
                destino = IIf(fila.Cells(ColumnDestino.Index).Value = "CLIENTE", 1, 0)
            End If
        Next
        If correlativos.Count = 0 Then
            Alerta_Msgbox("Seleccione los Movimientos a Facturar", "Alerta")
            Exit Sub
        End If
        tablaodepa = Tabla("SELECT tipoanimal, categoria, precio FROM addFrigOdepa")
        codigocte = TxtRut.Text
        factura = New FrmGeneracionFactura
        factura.Owner = Me
        factura.Tag = New String() {"1"}
        factura.CargaMovimientos(correlativos)
        factura.Show()
    End Sub

    ''' <summary>
    ''' Called by the invoice once saved as document codsii N° numinv: marks the invoiced lines and
    ''' the movements' states, and lists the movements still open.
    ''' </summary>
    Public Sub ActualizaDocumentos(codsii As String, numinv As String)
        factura.MarcaMovimientos(codsii, numinv)
        Buscar()
    End Sub
End Class
