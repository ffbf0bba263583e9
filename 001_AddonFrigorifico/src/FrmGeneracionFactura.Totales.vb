' Handles Enter-key navigation across the invoice form's tabs and recalculates invoice totals from
' the detail grid. Enter in most header fields is turned into a Tab keystroke, while Enter in the
' gloss, analysis and reason fields switches tab pages, and each page change moves focus to that
' page's first field. CalculaTotales walks every detail row, reprices it from the selected price
' list and writes quantity, price, line total, kilos and additional-tax columns back into the
' grid. It then builds gross, exempt and taxable subtotals, applies discount and VAT, and fills
' the total text boxes. Genera_Grid clears gridok, and only a CalculaTotales run that finishes
' without an exception sets it back to True.
Partial Public Class FrmGeneracionFactura
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

#Region "Propiedades"
#End Region

    ''' <summary>
    ''' Enter is swallowed and replaced by a Tab keystroke, so these fields can be filled in order
    ''' using Enter alone; setting Handled keeps the Enter character out of the control. The next
    ''' two handlers behave the same way and differ only in the controls they are attached to.
    ''' </summary>
    Private Sub CmbCodPag_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCodPag.KeyPress, CmbCodlis.KeyPress, CmbCodcon.KeyPress, TxtPlapago.KeyPress, CmbCodSucCliente.KeyPress, dtpFecVen.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub CmbCodven_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCodven.KeyPress, CmbCodbod.KeyPress, CmbCodSucursalEmpresa.KeyPress, CmbCodmon.KeyPress, TxtCodcen.KeyPress, txtMonpar.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub CmbDirdes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbDirdes.KeyPress, TxtPattra.KeyPress, TxtRuttra.KeyPress, TxtComuna.KeyPress, TxtCiudad.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Pages 1 and 2 put focus on their first field; any other page leaves focus where it is.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        Select Case TabControl1.SelectedIndex
            Case 1
                CmbCodven.Focus()
            Case 2
                CmbDirdes.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the gloss goes to page 1, and the SelectedIndexChanged handler then focuses
    ''' CmbCodven.
    ''' </summary>
    Private Sub txtGlosa_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGlosa.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            TabControl1.SelectedIndex = 1
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' While CmbMotivo is shown, Enter moves to the next control in tab order; otherwise it jumps
    ''' straight to page 2, where focus lands on CmbDirdes.
    ''' </summary>
    Private Sub CmbCodAna_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCodAna.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If CmbMotivo.Visible Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            Else
                TabControl1.SelectedIndex = 2
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Last field before the address page, so Enter goes to page 2.
    ''' </summary>
    Private Sub CmbMotivo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbMotivo.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            TabControl1.SelectedIndex = 2
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only clears gridok; none of the optional parameters are read.
    ''' </summary>
    Private Sub Genera_Grid(Optional coddoc As String = "", Optional grudoc As String = "", Optional numinv As String = "")
        gridok = False


    End Sub
    ''' <summary>
    ''' Shows a fixed caption and message on the control passed as sender.
    ''' </summary>
    Private Sub Ballom(ByVal sender As Object)
        'Display a balloon tooltip.
        BalloonTip1.SetBalloonCaption(sender, "Attention!")
        BalloonTip1.SetBalloonText(sender, "Please enter both first name and surname.")
        BalloonTip1.ShowBalloon(sender)
        BalloonTip1.AutoCloseTimeOut = 2
    End Sub
    Sub CalculaTotales()
        Try

            ' The additional-tax table is emptied and keyed on tip_impadi at the start of every
            ' recalculation.
            Imp_adicionales.Rows.Clear()
            Imp_adicionales.PrimaryKey = New DataColumn() {Imp_adicionales.Columns("tip_impadi")}

            lineas_detalle = 0
            Dim impadi As Double

            ' Running totals are kept as strings: each addition converts the string back to a
            ' number and stores a grouped, zero-decimal result, so totals are rounded at every
            ' step, e.g. "1,250" plus 300.4 gives 1,550.4, stored as "1,550".
            Dim total_bruto, total_exento, total_afecto As String
            total_bruto = 0
            total_exento = 0
            total_afecto = 0

            Dim sumap As Double

            ' An empty or zero exchange rate falls back to 1.
            Dim unTC As Double = IIf(txtMonpar.Text = "", 1, txtMonpar.Text)
            If unTC = 0 Then unTC = 1
            Dim montodescuento As Double

            Dim dtDespa As New DataTable

            Dim imp As Double

            Dim unIva, total_net As String


            dtDespa.Columns.Add("Codbus", GetType(String))
            dtDespa.Columns.Add("precio", GetType(String))
            dtDespa.Columns.Add("descuento", GetType(String))

            Dim alReglas As ArrayList = New ArrayList()

            Dim tachan As Double
            Dim porciento As Double
            porciento = 0
            ' The discount percentage is reset to 0 on every run, so the discount computed after
            ' the loop comes out as 0.
            TxtPordes.Value = 0


            Dim totquesada As Decimal = 1841
            Dim minigr, kgs As Decimal
            Dim letras As Double
            Dim totkgs, totcant As Decimal
            Dim totkgsu As Double

#Region "Filas del Grid"
            Dim cantidadbus As Double
            ' Rows with a null codbus are skipped entirely. Rows whose origin type is 9999 take
            ' their quantity from totanimalescert and their code from Parametros.codbuscert, and
            ' both values are written back into the row.
            For Each fila As DataGridViewRow In DgvDetalle.Rows
                letras = 0

                If IsDBNull(fila.Cells.Item(Columncodbus.Index).Value) Then
                Else
                    If fila.Cells.Item(ColumnTipoOrigen.Index).Value = 9999 Then
                        cantidadbus = totanimalescert
                        fila.Cells.Item(OrigenColumnCantidad.Index).Value = totanimalescert
                        codigobus = Parametros.codbuscert
                        fila.Cells.Item(Columncodbus.Index).Value = codigobus
                    Else
                        cantidadbus = fila.Cells.Item(OrigenColumnCantidad.Index).Value
                        codigobus = fila.Cells.Item(Columncodbus.Index).Value
                    End If


                    unArticulo.Leer()

                    ' With no price list selected, list code 0 is used. The lookup quantity is 1
                    ' except when the customer RUT matches this value, the row is neither type
                    ' 9999 nor invoice type 4, destino is 1 and origin type is 2; in that case
                    ' total kilos are passed as the quantity for range pricing.
                    ListaPrecio.codigo = IIf(IsNothing(CmbCodlis.SelectedValue), 0, CmbCodlis.SelectedValue)
                    ListaPrecio.CodBus = codigobus
                    ListaPrecio.cantidad = 1
                    If txtRutcte.Value = 53183840 And fila.Cells.Item(ColumnTipoOrigen.Index).Value <> 9999 Then
                        If Not (fila.Cells.Item(ColumnTipoFactura.Index).Value = 4) Then
                            If destino = 1 Then
                                If fila.Cells.Item(ColumnTipoOrigen.Index).Value = 2 Then
                                    ListaPrecio.cantidad = fila.Cells.Item(ColumnKgsTot.Index).Value
                                End If
                            End If
                        End If
                    End If
#Region " ACTUALIZAR PRECIOS EN GRILLA"
                    If (ListaPrecio.TraerPrecioRango) Then
                    End If
                    ' PreLis is used whether or not TraerPrecioRango returns True.
                    unArticulo.precio = ListaPrecio.PreLis

                    fila.Cells.Item(ColumnPrecioLista.Index).Value = unArticulo.precio
#End Region


#Region "ASIGNACION DE PRECIOS E IMPUESTOS"


                    If Not (fila.Cells.Item(ColumnTipoOrigen.Index).Value = 9999) Then


                        ' Invoice type 4 is priced on total kilos with quantity 1. When destino is
                        ' 0, type 3 uses total kilos with quantity 1. Type 1 uses the left-side
                        ' kilos and other types the right side, each with quantity 0.5 and the
                        ' stored price doubled. Example: 100 kg at 2,000 gives 200,000, stored as
                        ' price 400,000 with quantity 0.5, so the line total is again 200,000.
                        If fila.Cells.Item(ColumnTipoFactura.Index).Value = 4 Then
                            kgs = fila.Cells.Item(ColumnKgsTot.Index).Value
                            minigr = kgs * unArticulo.precio
                            totkgs = minigr
                            totcant = 1
                        Else
                            If destino = 0 Then
                                If fila.Cells.Item(ColumnTipoFactura.Index).Value = 3 Then
                                    totcant = 1
                                    kgs = fila.Cells.Item(ColumnKgsTot.Index).Value
                                Else
                                    If fila.Cells.Item(ColumnTipoFactura.Index).Value = 1 Then
                                        kgs = fila.Cells.Item(ColumnKgsIzq.Index).Value
                                    Else
                                        kgs = fila.Cells.Item(ColumnKgsDer.Index).Value
                                    End If
                                    totcant = 0.5
                                End If
                                minigr = kgs * unArticulo.precio
                                If totcant = 0.5 Then
                                    totkgs = minigr * 2
                                Else
                                    totkgs = minigr
                                End If

                            Else
                                ' When destino is not 0, origins 1, 3 and 4 are priced per kilo,
                                ' while origins 5 and 6 take the flat list price. Origin 2 takes
                                ' the flat price unless the customer RUT matches this value, in
                                ' which case it is priced per kilo.
                                kgs = fila.Cells.Item(ColumnKgsTot.Index).Value
                                Select Case fila.Cells.Item(ColumnTipoOrigen.Index).Value
                                    Case 1, 3, 4
                                        minigr = kgs * unArticulo.precio
                                    Case 2
                                        minigr = unArticulo.precio
                                        If txtRutcte.Value = "89136700" Then
                                            minigr = kgs * unArticulo.precio
                                        End If
                                    Case 5, 6
                                        minigr = unArticulo.precio
                                End Select
                                totkgs = minigr
                                totcant = 1
                            End If
                        End If
                        totkgsu = fila.Cells.Item(IngresoColumnPrecio.Index).Value
                        ' Columns 7 and 8 are addressed by position and receive the line total
                        ' (quantity × price) and the kilos.
                        fila.Cells.Item(IngresoColumnPrecio.Index).Value = totkgs
                        fila.Cells.Item(OrigenColumnCantidad.Index).Value = totcant
                        fila.Cells.Item(7).Value = totcant * totkgs
                        fila.Cells.Item(8).Value = kgs
                        unArticulo.imp_adi = 0
                        Dim montoimpadi As Decimal = 0D

                        Dim porcimpadi As Decimal = 0
                        Dim precioodepa As Decimal = 0
                        ' Additional tax applies only when the customer's retenedor is 0 and the
                        ' invoice type is not 4. With destino 0, code 18 is used and its rate is
                        ' read from the tax table. Otherwise code 17 is used: 5% of the row's
                        ' kilos times the matching tablaodepa price, with the percentage derived
                        ' back from the line total.
                        If unCliente.retenedor = 0 Then
                            If Not (fila.Cells.Item(ColumnTipoFactura.Index).Value = 4) Then
                                If destino = 0 Then unArticulo.imp_adi = 18 Else unArticulo.imp_adi = 17
                                Select Case unArticulo.imp_adi
                                    Case 17
                                        ' The tablaodepa filter always uses tipoanimal and adds
                                        ' categoria only for origin 1. If no row matches, the
                                        ' amount and percentage both stay 0.
                                        Dim bus As String = "tipoanimal= " & fila.Cells.Item(ColumnTipoOrigen.Index).Value
                                        If fila.Cells.Item(ColumnTipoOrigen.Index).Value = 1 Then bus = bus + " AND categoria= " & fila.Cells.Item(ColumnCategoria.Index).Value
                                        Dim rowod = tablaodepa.Select(bus).FirstOrDefault
                                        kgs = fila.Cells.Item("kgs").Value
                                        Dim tot As Decimal
                                        If Not IsNothing(rowod) Then
                                            precioodepa = rowod.Item("precio")
                                            tot = kgs * precioodepa
                                            montoimpadi = tot * 0.05
                                        End If
                                        tot = fila.Cells(7).Value - montoimpadi
                                        ' Example: 200 kg at a tablaodepa price of 1,000 gives
                                        ' 200,000 and an amount of 10,000; with a line total of
                                        ' 400,000 the percentage is 2.5. A zero line total leaves
                                        ' the percentage at 0.
                                        If fila.Cells(7).Value > 0 Then
                                            porcimpadi = (montoimpadi / fila.Cells(7).Value) * 100
                                        End If
                                    Case 18
                                        unimpuesto.codigo = unArticulo.imp_adi
                                        unimpuesto.Leer()
                                        porcimpadi = unimpuesto.valor
                                        montoimpadi = fila.Cells(7).Value * (porcimpadi / 100)
                                End Select
                            End If
                        End If

                        fila.Cells(Columnprecioodepa.Index).Value = precioodepa
                        fila.Cells(ColummImpuesto.Index).Value = unArticulo.imp_adi
                        fila.Cells("Porcadicional").Value = porcimpadi

                        fila.Cells("montoadicional").Value = montoimpadi

                        ' The per-row amounts are summed unrounded and rounded only once, after
                        ' the loop.
                        impadi = impadi + fila.Cells("montoadicional").Value
#End Region

#Region " SI ES TIPO 9999"
                    Else

                        ' Type 9999 rows carry no additional tax; they take the list price, and
                        ' their quantity and kilos come from the certificate totals.
                        fila.Cells(montoadicional.Index).Value = 0
                        fila.Cells(porcadicional.Index).Value = 0
                        fila.Cells(ColummImpuesto.Index).Value = 0
                        totkgs = unArticulo.precio

                        fila.Cells(IngresoColumnPrecio.Index).Value = totkgs
                        fila.Cells(OrigenColumnCantidad.Index).Value = totanimalescert
                        fila.Cells(7).Value = totanimalescert * totkgs
                        fila.Cells(8).Value = totkiloscert
                    End If
#End Region
                    ' Gross always includes the row. If the article is found and the document
                    ' afecto flag is "T", the family's exento flag decides between exempt and
                    ' taxable, and a family that cannot be read adds the row to gross only. For
                    ' other documents, or when the article is not found, the document flag alone
                    ' decides.
                    Dim sumaux As Double = fila.Cells.Item(IngresoColumnPrecioTotal.Index).Value
                    sumap = total_bruto

                    total_bruto = Format(sumap + sumaux, "###,###,###,##0")


                    If unArticulo.LeerBus Then
                        If Documentos.afecto = "T" Then
                            unaFamilia.codfam = unArticulo.codfam
                            If unaFamilia.Leer Then
                                If unaFamilia.exento = 1 Then
                                    sumap = total_exento
                                    total_exento = Format(sumap + sumaux, "###,###,###,##0")
                                Else
                                    sumap = total_afecto
                                    total_afecto = Format(sumap + sumaux, "###,###,###,##0")
                                End If
                            End If
                        Else
                            sumap = total_exento
                            total_exento = Format(sumap + sumaux, "###,###,###,##0")
                        End If

                    Else
                        If Documentos.afecto <> "T" Then
                            sumap = total_exento
                            total_exento = Format(sumap + sumaux, "###,###,###,##0")
                        Else
                            sumap = total_afecto
                            total_afecto = Format(sumap + sumaux, "###,###,###,##0")
                        End If
                    End If

                End If
            Next
#End Region

            impadi = Math.Round(impadi, 0)
            ' The row count includes every grid row, even those skipped for a null codbus.
            LblInfo.Text = DgvDetalle.Rows.Count & " Lineas de " & lineas_det
            LabelItem_Info.Visible = False
            Bar1.Refresh()

            Dim montoexento As Double = total_exento

            sumap = total_bruto

            Dim total_descuento As Double

            Dim calculadoa As Double
            porciento = TxtPordes.Value
            ' The discount is taken from gross. Taxable is then recomputed as gross minus discount
            ' minus exempt, replacing the taxable sum built in the loop.
            TxtDescuento.Value = sumap * (porciento / 100)
            montodescuento = TxtDescuento.Text
            total_afecto = Format(sumap - montodescuento - montoexento, "###,###,###,##0")

            Dim montoiva, tasaiva As Double
            Dim soloafe As Double

            tasaiva = poriva / 100


            soloafe = total_afecto

            ' VAT is rounded half up by adding 0.5 and truncating; with poriva 19 and a taxable
            ' amount of 12,345, 2,345.55 + 0.5 = 2,346.05, which truncates to 2,346.
            montoiva = soloafe * tasaiva + 0.5
            montoiva = Math.Truncate(montoiva)

            unIva = Format(montoiva, "###,###,###,##0")

            ' Reloading from the formatted string makes the net total use exactly the VAT figure
            ' that is displayed.
            montoiva = unIva

            soloafe = total_afecto

            ' Exempt and additional tax are added separately because neither is part of the
            ' taxable base.
            total_net = Format(soloafe + montoiva + montoexento + impadi, "###,###,###,##0")

            TxtTotal_tot.Text = total_net
            TxtTotal_exe.Text = total_exento
            TxtTotal_iva.Text = unIva
            TxtTotal_sub.Text = total_bruto
            TxtTotal_net.Text = total_afecto
            TxtTotal_adi.Text = impadi

            gridok = True
        Catch ex As Exception
            ' On any exception gridok stays False, and grid rows updated before the failure keep
            ' their new values.
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Error al Calcular Totales " & ex.Message), ex.StackTrace, True, MessageBoxIcon.Exclamation, "Error de Calculo")
        End Try

    End Sub
    Private Function Crear_Estructura_Detalle(ByVal sql As String) As Boolean
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Try
            Dim Dataset As DataSet = Nothing
            Dim Adaptador As SqlClient.SqlDataAdapter

            Conexion = New SqlClient.SqlConnection(StrCon)
            Conexion.Open()
            ' Appending WHERE 1=2 returns no rows, so Fill yields only the query's column
            ' structure for dtlineas_NP. The incoming sql therefore must not already end in a
            ' WHERE, GROUP BY or ORDER BY clause.
            sql = sql & " WHERE 1=2"

            Adaptador = New SqlClient.SqlDataAdapter(sql, Conexion)
            Dataset = New DataSet

            Adaptador.Fill(Dataset)
            Conexion.Close()

            dtlineas_NP = Dataset.Tables(0)
        Catch ex As Exception
            ' On failure the connection is closed if it was created, False is returned and
            ' dtlineas_NP is left unchanged.
            If Conexion IsNot Nothing Then Conexion.Close()
            Return False
        End Try
        Return True
    End Function

End Class
