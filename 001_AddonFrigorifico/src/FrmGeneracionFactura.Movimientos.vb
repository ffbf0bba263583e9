Imports System.Data.SqlClient

Partial Public Class FrmGeneracionFactura
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' A movement line still to invoice: not invoiced whole, and either with no half invoiced
    ''' (then it goes whole) or with a half of its own kilos not yet invoiced.
    ''' </summary>
    Private Const LineaPendiente As String = " ISNULL(D.doctotal,0) = 0 AND ((ISNULL(D.docizquierdo,0) = 0 AND ISNULL(D.docderecho,0) = 0 AND D.kgstotal > 0)" &
        " OR (ISNULL(D.docizquierdo,0) = 0 AND D.kgsizquierdo > 0) OR (ISNULL(D.docderecho,0) = 0 AND D.kgsderecho > 0))"

    ''' <summary>
    ''' Fills DgvDetalle with the lines of these movements still to invoice, one row per line: the
    ''' left half (invoice type 1), the right half (2) or the whole animal (3), with the article of
    ''' its animal type; then the certification line (type 9999) when an animal is certified.
    ''' </summary>
    Friend Sub CargaMovimientos(correlativos As IEnumerable(Of Long))
        ' The type table backs the ColumnTipoOrigen combo column, so each row's tipoanimal value
        ' shows its description. 9999 is added so the certification row built at the end also has
        ' a matching item that shows "CERTIFICACION".
        Dim tipos As New DataTable
        tipos.Columns.Add("tipo", GetType(Integer))
        tipos.Columns.Add("descripcion", GetType(String))
        For Each tipo As DataRow In Tabla("SELECT tipoanimal, descripcion FROM addFrigTipoAnimal ORDER BY tipoanimal").Rows
            tipos.Rows.Add(CInt(tipo("tipoanimal")), tipo("descripcion"))
        Next
        tipos.Rows.Add(9999, "CERTIFICACION")
        ColumnTipoOrigen.DataSource = tipos
        ColumnTipoOrigen.DisplayMember = "descripcion"
        ColumnTipoOrigen.ValueMember = "tipo"
        Dim certificados As Boolean = False
        ' Movements are queried one at a time with correlativo as @p0. Their lines are appended in
        ' the order the correlativos are given, and by D.linea within each movement.
        For Each correlativo As Long In correlativos
            Dim lineas As DataTable = Tabla("SELECT D.*, E.marca, T.codbus, T.descripcion FROM addFrigMovAnimalDetalle D" &
                " INNER JOIN addFrigMovAnimalEnc E ON E.correlativo = D.idcorrelativo" &
                " LEFT JOIN addFrigTipoAnimal T ON T.tipoanimal = D.tipoanimal" &
                " WHERE D.idcorrelativo = @p0 AND" & LineaPendiente & " ORDER BY D.linea", correlativo)
            For Each dr As DataRow In lineas.Rows
                ' The kilos go to text in the invariant culture and are then read by Val, which
                ' takes only a dot decimal, so 12.5 kg stays 12.5 whatever the regional settings
                ' are.
                Dim izquierdo As Double = Val(Convert.ToString(dr("kgsizquierdo"), Globalization.CultureInfo.InvariantCulture)), derecho As Double = Val(Convert.ToString(dr("kgsderecho"), Globalization.CultureInfo.InvariantCulture))
                Dim tipofactura As Integer, kilos As Double
                ' This choice follows LineaPendiente. With no half invoiced and kgstotal above 0
                ' the whole animal goes (3). If not, the left half goes when it is uninvoiced and
                ' has kilos (1), and otherwise the right half goes (2). For example, a line with
                ' the left half invoiced and 110 kg on the right becomes type 2 with 110 kilos.
                If Val(dr("docizquierdo") & "") = 0 AndAlso Val(dr("docderecho") & "") = 0 AndAlso Val(dr("kgstotal") & "") > 0 Then
                    tipofactura = 3 : kilos = Val(Convert.ToString(dr("kgstotal"), Globalization.CultureInfo.InvariantCulture))
                ElseIf Val(dr("docizquierdo") & "") = 0 AndAlso izquierdo > 0 Then
                    tipofactura = 1 : kilos = izquierdo
                Else
                    tipofactura = 2 : kilos = derecho
                End If
                ' Each category is added to the column's items once, so the value set in the cell
                ' below is always one of them.
                Dim categoria As Integer = Val(dr("categoria") & "")
                If Not ColumnCategoria.Items.Contains(categoria) Then ColumnCategoria.Items.Add(categoria)
                Dim fila As DataGridViewRow = DgvDetalle.Rows(DgvDetalle.Rows.Add())
                fila.Cells(ColumnLineaOrigen.Index).Value = DgvDetalle.Rows.Count
                fila.Cells(ColumnTipoOrigen.Index).Value = CInt(Val(dr("tipoanimal") & ""))
                fila.Cells(ColumnCategoria.Index).Value = categoria
                fila.Cells(Columncodbus.Index).Value = dr("codbus") & ""
                fila.Cells(ColumnDescripcion.Index).Value = dr("descripcion") & ""
                ' Quantity is 1 per animal or half. GrabarDespachado multiplies price by quantity,
                ' so the line total equals the unit price, and it reads the weight from kgs.
                fila.Cells(OrigenColumnCantidad.Index).Value = 1
                fila.Cells(kgs.Index).Value = kilos
                fila.Cells(glosa.Index).Value = ""
                fila.Cells(ColumnTipoFactura.Index).Value = tipofactura
                fila.Cells(ColumncERT.Index).Value = dr("certificacion") & ""
                fila.Cells(ColumnNumFaena.Index).Value = dr("numeroFaena") & ""
                fila.Cells(ColumnClase.Index).Value = dr("clase") & ""
                fila.Cells(ColumnKgsIzq.Index).Value = izquierdo
                fila.Cells(ColumnKgsDer.Index).Value = derecho
                fila.Cells(ColumnKgsTot.Index).Value = kilos
                ' ColumnDocumento and ColumnLinea carry the movement key that MarcaMovimientos
                ' uses to find the line to mark.
                fila.Cells(ColumnDocumento.Index).Value = correlativo
                fila.Cells(ColumnLinea.Index).Value = dr("linea")
                ' A null slaughter date leaves the cell empty, so GrabarDespachado's IsDate check
                ' adds no date to the description.
                If Not IsDBNull(dr("fechafaena")) Then fila.Cells(ColumnFechaFaena.Index).Value = dr("fechafaena")
                fila.Cells(ColumnMarca.Index).Value = dr("marca") & ""
                ' Any line with certification text sets the flag. Only one certification row is
                ' added, however many animals are certified.
                If dr("certificacion") & "" <> "" Then certificados = True
            Next
        Next
        ' The certification row has type 9999, so GrabarDespachado gives it no template text and
        ' MarcaMovimientos skips it. Its quantity, kilos and price cells are not set here.
        If certificados Then
            Dim fila As DataGridViewRow = DgvDetalle.Rows(DgvDetalle.Rows.Add())
            fila.Cells(ColumnLineaOrigen.Index).Value = DgvDetalle.Rows.Count
            fila.Cells(ColumnTipoOrigen.Index).Value = 9999
            fila.Cells(ColumnDescripcion.Index).Value = "CERTIFICACION"
            fila.Cells(Columncodbus.Index).Value = ""
            fila.Cells(glosa.Index).Value = ""
            fila.Cells(ColumncERT.Index).Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Marks the movement lines of this invoice with the document (codsii, numinv) on the half or
    ''' the whole each row invoiced, then sets each movement's state: 2 CERRADO with no line left
    ''' to invoice, 1 PARCIAL otherwise.
    ''' </summary>
    Friend Sub MarcaMovimientos(codsii As String, numinv As String)
        ' Each distinct movement touched is collected, so its state is recomputed once, after all
        ' of its lines are marked.
        Dim movimientos As New List(Of Long)
        ' One connection and one command serve every row. Parameters are cleared on each pass
        ' because the column names change with the side being marked.
        Using cn As New SqlConnection(StrCon)
            cn.Open()
            Dim cmd As SqlCommand = cn.CreateCommand
            For Each fila As DataGridViewRow In DgvDetalle.Rows
                ' The certification row has no movement key, so nothing is updated for it.
                If fila.Cells(ColumnTipoOrigen.Index).Value = 9999 Then Continue For
                ' Choose maps invoice types 1, 2 and 3 to the suffixes izquierdo, derecho and
                ' total. Type 2, for example, updates tipodocderecho and docderecho.
                Dim lado As String = Choose(fila.Cells(ColumnTipoFactura.Index).Value, "izquierdo", "derecho", "total")
                cmd.CommandText = "UPDATE addFrigMovAnimalDetalle SET tipodoc" & lado & " = @tipo, doc" & lado & " = @numero, logmod = @login, fecmod = GETDATE() WHERE idcorrelativo = @id AND linea = @linea"
                cmd.Parameters.Clear()
                ' codsii and numinv are converted on every row. A non-numeric value throws here,
                ' and the rows already updated stay updated because no transaction is used.
                cmd.Parameters.AddWithValue("@tipo", CInt(codsii))
                cmd.Parameters.AddWithValue("@numero", CLng(numinv))
                cmd.Parameters.AddWithValue("@login", login_id & "")
                cmd.Parameters.AddWithValue("@id", CLng(fila.Cells(ColumnDocumento.Index).Value))
                cmd.Parameters.AddWithValue("@linea", CLng(fila.Cells(ColumnLinea.Index).Value))
                cmd.ExecuteNonQuery()
                If Not movimientos.Contains(CLng(fila.Cells(ColumnDocumento.Index).Value)) Then movimientos.Add(CLng(fila.Cells(ColumnDocumento.Index).Value))
            Next
        End Using
        ' The states are worked out after the connection closes, by running LineaPendiente again.
        ' A movement with the left half invoiced and right kilos still open has 1 pending line, so
        ' it gets state 1.
        For Each correlativo As Long In movimientos
            Dim movimiento As New ClsEncabezado(StrCon)
            movimiento.correlativo = correlativo
            Dim pendientes As Integer = Tabla("SELECT D.linea FROM addFrigMovAnimalDetalle D WHERE D.idcorrelativo = @p0 AND" & LineaPendiente, correlativo).Rows.Count
            movimiento.ActualizaEstado(IIf(pendientes = 0, 2, 1))
        Next
    End Sub

    Private Sub CargaBodegas()
        Try
            With CmbCodbod
                ' If the query fails, the exception is logged and the combo keeps its earlier
                ' list.
                .DataSource = Tabla("SELECT codbod, nombod FROM InvBodega ORDER BY codbod")
                .DisplayMember = "nombod"
                .ValueMember = "codbod"
            End With
        Catch ex As Exception
            Log(DirDelLog, String.Format("ERROR – ‘{0}’", "al cargar combo" & ex.Source), Name & " " & ex.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta")
        End Try
    End Sub

    ''' <summary>
    ''' The customer's branches, each with its dispatch address: the branch, address, commune and
    ''' city combos share one table, so picking one moves the others.
    ''' </summary>
    Private Sub CargaComboSucursales()
        Try
            ' The RUT is converted to Long. An empty or non-numeric value throws, is logged, and
            ' leaves the four combos bound as before. GrabarDespachado stores
            ' CmbDirdes.SelectedValue as both regdes and dirdes.
            Dim sucursales As DataTable = Tabla("SELECT codsuc, nomsuc, dirdes, comdes, ciudes FROM conCtacteSucursal WHERE rutcte = @p0 ORDER BY codsuc", CLng(txtRutcte.Value))
            CmbCodSucCliente.DataSource = sucursales
            CmbCodSucCliente.DisplayMember = "nomsuc"
            CmbCodSucCliente.ValueMember = "codsuc"
            CmbDirdes.DataSource = sucursales
            CmbDirdes.DisplayMember = "dirdes"
            CmbDirdes.ValueMember = "dirdes"
            CmbComdes.DataSource = sucursales
            CmbComdes.DisplayMember = "comdes"
            CmbComdes.ValueMember = "comdes"
            CmbCiudes.DataSource = sucursales
            CmbCiudes.DisplayMember = "ciudes"
            CmbCiudes.ValueMember = "ciudes"
        Catch ex As Exception
            Log(DirDelLog, String.Format("ERROR – ‘{0}’", "al cargar combo" & ex.Source), Name & " " & ex.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta")
        End Try
    End Sub

    ''' <summary>
    ''' The customer typed in txtRutcte: its name and check digit, its branches and whether it
    ''' withholds the additional taxes, which changes the totals.
    ''' </summary>
    Private Sub Consulta_Cte()
        ' When the customer is not found, the name and check digit are cleared, but the branch
        ' combos are still reloaded for the typed RUT.
        unCliente.rutcte = txtRutcte.Value
        If unCliente.Leer Then
            txtDigver.Text = unCliente.digcte
            txtNomcte.Text = unCliente.nomcte
        Else
            txtDigver.Text = ""
            txtNomcte.Text = ""
        End If
        CargaComboSucursales()
        ' Totals are recalculated only once gridok shows the grid is ready.
        If gridok Then CalculaTotales()
    End Sub

    ''' <summary>The name of the business unit typed in TxtCodcen.</summary>
    Private Sub Consulta_cc()
        TxtNombreCC.Text = ""
        ' A non-numeric code leaves the name blank and skips the lookup.
        If Not IsNumeric(TxtCodcen.Text) Then Exit Sub
        ' A new UniNeg is made on each call, so fields from an earlier lookup do not carry over.
        unCentro = New UniNeg(StrCon)
        unCentro.codcen = TxtCodcen.Text
        If unCentro.Leer Then TxtNombreCC.Text = unCentro.nomcen
    End Sub

    Private Sub limpiar()
        txtDigver.Text = ""
        txtNomcte.Text = ""
        txtGlosa.Text = ""
        TxtCodcen.Text = ""
        TxtNombreCC.Text = ""
        ' The exchange rate goes back to "1". GrabarDespachado stores it after dropping dots and
        ' turning a comma into a dot.
        txtMonpar.Text = "1"
        TxtPlapago.Value = 0
        TxtPattra.Text = ""
        TxtRuttra.Text = ""
        TxtDigtra.Text = ""
        TxtComuna.Text = ""
        TxtCiudad.Text = ""
        dtpFecdoc.Value = Today
        dtpFecVen.Value = Today
        For Each comentario As TextBox In {TxtComent1, TxtComent2, TxtComent3, TxtComent4, TxtComent5, TxtComent6, TxtComent7, TxtComent8, TxtComent9, TxtComent10}
            comentario.Text = ""
        Next
        ' This is the same poriva that GrabarDespachado uses to work out each line's gross price.
        TxtPoriva.Text = poriva
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Consulta_cc()
    End Sub

    Private Sub ButtonX1_Click(sender As Object, e As EventArgs) Handles ButtonX1.Click
        ' The result is not used. After a failed save the form stays open and the user can try
        ' again.
        GrabarDespachado()
    End Sub

    Private Sub CmbDirdes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDirdes.SelectedIndexChanged
        ' The commune and city of the address picked, which the other two combos follow only later.
        Dim direccion As DataRowView = TryCast(CmbDirdes.SelectedItem, DataRowView)
        ' The commune and city come from the selected row itself. When nothing is selected, both
        ' boxes are emptied.
        TxtComuna.Text = If(direccion Is Nothing, "", direccion("comdes") & "")
        TxtCiudad.Text = If(direccion Is Nothing, "", direccion("ciudes") & "")
    End Sub

    Private Sub Cmb_TipoDocto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Cmb_TipoDocto.KeyPress, dtpFecdoc.KeyPress, txtRutcte.KeyPress
        ' Enter moves focus on by sending a Tab, and the key is marked handled so the Enter itself
        ' is not processed.
        If e.KeyChar = ChrW(Keys.Enter) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub Cmb_TipoDocto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cmb_TipoDocto.SelectedIndexChanged
        ' Carga_tipo_doc runs first, so the VAT rate shown and the totals use whatever poriva it
        ' leaves.
        Carga_tipo_doc()
        TxtPoriva.Text = poriva
        If gridok Then CalculaTotales()
    End Sub

    Private Sub TxtCodcen_Leave(sender As Object, e As EventArgs) Handles TxtCodcen.Leave
        Consulta_cc()
    End Sub

    ''' <summary>
    ''' Both the custom button and leaving the box trigger the lookup, so it runs each time focus
    ''' leaves, even when the RUT has not changed.
    ''' </summary>
    Private Sub txtRutcte_ButtonCustomClick(sender As Object, e As EventArgs) Handles txtRutcte.ButtonCustomClick, txtRutcte.Leave
        Consulta_Cte()
    End Sub

End Class
