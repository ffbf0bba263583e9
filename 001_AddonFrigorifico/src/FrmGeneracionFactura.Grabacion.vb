' Turns the dispatched rows in the detail grid into a saved sales document. It reads the sales
' parameters and gets a folio number from a modal dialog. It then fills the shared header object
' from the form's controls and totals, saves it, and then saves one detail line per grid row, each
' with a description text built from the row's cells. The header must save before any line is
' written, and the lines reuse one shared detail object. On success it tells the owning form the
' new document number, shows a balloon, and can open the document.
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports System.Data.OleDb
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports DevComponents.DotNetBar.Controls


Partial Public Class FrmGeneracionFactura
   Inherits Office2007RibbonForm

   ''' <summary>
   ''' Saves the header and then each grid row as a detail line. Returns False on a zero VAT rate,
   ''' a failed header or line save, or an exception, which is logged and not rethrown; True once
   ''' saved.
   ''' </summary>
   Private Function GrabarDespachado(Optional ByVal documentoss As String = "")
      Try
         ' The VAT rate checked next comes from this call, so the parameters are read again on
         ' every save.
         Call ParametrosVentas.Leer()

         ' A zero rate stops here, before the folio dialog opens or anything is written.
         If ParametrosVentas.moniva = 0 Then
            Call Alerta_Msgbox("Iva en Cero", "Alerta")
            Return False
         End If

         unEncabezado.poriva = ParametrosVentas.moniva

         unEncabezado.utm = 0
         unEncabezado.IndicadorServicio = 0

         unEncabezado.FormaPagoExportacion = "0"
         unEncabezado.IdentificadorExportacion = "0"

         Dim todo_ok As Boolean = False
         codigodoc = Me.Cmb_TipoDocto.SelectedValue
         codigogru = Cmb_TipoDoctoGrupo.SelectedValue
         folio = ""
         ' The "open document" checkbox is unticked on every save, so an earlier choice does not
         ' carry over; it is shown only when FrmMenu.TestVentas is True.
         FrmNumeroDoctoDespacho2.CheckBoxX1.Checked = False
         If FrmMenu.TestVentas = True Then
            FrmNumeroDoctoDespacho2.CheckBoxX1.Visible = True
         Else
            FrmNumeroDoctoDespacho2.CheckBoxX1.Visible = False
         End If

         ' The dialog receives the document type's display text, upper-cased, through its Tag.
         FrmNumeroDoctoDespacho2.Tag = Me.Cmb_TipoDocto.Text
         FrmNumeroDoctoDespacho2.Tag = FrmNumeroDoctoDespacho2.Tag.ToString.ToUpper
         ' folio is blanked before this modal dialog and tested right after it.
         FrmNumeroDoctoDespacho2.ShowDialog()
         ' With no folio the function leaves without saving; since it has no return type and no
         ' value is given, the caller gets Nothing rather than False.
         If folio = "" OrElse folio = 0 Then Exit Function

         ' The reference slots below are filled only from this dictionary's entries, in key order.
         Dim documentosref As New Dictionary(Of String, String)

         'instancio encabezado 
         unEncabezado.grudoc = Cmb_TipoDoctoGrupo.Text
         unEncabezado.coddoc = Cmb_TipoDocto.SelectedValue
         codigodoc = Cmb_TipoDocto.SelectedValue
         grupodoc = Cmb_TipoDoctoGrupo.SelectedValue
         unEncabezado.numinv = folio
         ' Leer loads any header already stored under this folio; its bodega is kept in
         ' codigobodega before the screen's bodega overwrites codbod, and is passed to Grabar
         ' later.
         If unEncabezado.Leer = True Then

         End If
         Dim codigobodega As Integer = unEncabezado.codbod
         ' Both dates are stored as short date strings in the current culture's format.
         unEncabezado.fecdoc = dtpFecdoc.Value.ToShortDateString
         unEncabezado.fecven = dtpFecVen.Value.ToShortDateString
         ' Thousands dots are stripped from the RUT; its check digit and dash are left as typed.
         unEncabezado.rutcte = txtRutcte.Text.Replace(".", "")
         unEncabezado.codbod = CmbCodbod.SelectedValue
         unEncabezado.codloc = CmbCodSucursalEmpresa.SelectedValue
         unEncabezado.codlis = CInt(CmbCodlis.SelectedValue)
         unEncabezado.codven = CmbCodven.SelectedValue
         unEncabezado.codcen = TxtCodcen.Text
         unEncabezado.codmon = CmbCodmon.SelectedValue
         ' Dots are removed first and the comma then becomes the decimal point, so "1.234,5" is
         ' stored as "1234.5".
         unEncabezado.monpar = txtMonpar.Text.Replace(".", "").Replace(",", ".")
         unEncabezado.codpag = CInt(CmbCodPag.SelectedValue)
         unEncabezado.plapag = TxtPlapago.Text
         unEncabezado.pattra = TxtPattra.Text
         unEncabezado.ruttra = TxtRuttra.Text
         unEncabezado.digtra = TxtDigtra.Text
         unEncabezado.codcon = CmbCodcon.SelectedValue
         unEncabezado.codsuc = CmbCodSucCliente.SelectedValue
         ' A missing selection becomes an empty string; regdes and dirdes both take the same
         ' CmbDirdes value.
         unEncabezado.regdes = IIf(IsNothing(CmbDirdes.SelectedValue), "", CmbDirdes.SelectedValue)
         unEncabezado.dirdes = IIf(IsNothing(CmbDirdes.SelectedValue), "", CmbDirdes.SelectedValue)
         unEncabezado.comdes = IIf(IsNothing(CmbComdes.SelectedValue), "", CmbComdes.SelectedValue)
         unEncabezado.ciudes = IIf(IsNothing(CmbCiudes.SelectedValue), "", CmbCiudes.SelectedValue)

         ' For SII codes 61, 56, 52 and 50 the motive is the combo's position plus one, so the
         ' first item gives 1; every other code stores 9999.
         If Documentos.CodSII = 61 Or Documentos.CodSII = 56 Or Documentos.CodSII = 52 Or Documentos.CodSII = 50 Then
            unEncabezado.motivo = CmbMotivo.SelectedIndex + 1
         Else
            unEncabezado.motivo = 9999
         End If

         unEncabezado.Operatoria = Operatoria
         unEncabezado.codsii = Documentos.CodSII
         ' comentario() is evaluated again after the references, and that later value is the one
         ' saved.
         unEncabezado.coment = comentario()
         unEncabezado.estado = 1
         unEncabezado.codana = CmbCodAna.SelectedValue
         ' Totals are taken from their text boxes with thousands dots removed, so "1.190" becomes
         ' "1190".
         unEncabezado.subtotal = TxtTotal_sub.Text.Replace(".", "")
         unEncabezado.exento = TxtTotal_exe.Text.Replace(".", "")

         unEncabezado.recargos = 0
         unEncabezado.descuentos = TxtDescuento.Text.Replace(".", "")
         unEncabezado.iva = TxtTotal_iva.Text.Replace(".", "")
         unEncabezado.neto = TxtTotal_net.Text.Replace(".", "")
         unEncabezado.total = TxtTotal_tot.Text.Replace(".", "")
         unEncabezado.totimpadi = TxtTotal_adi.Text.Replace(".", "")

         ' Each of the five reference slots defaults to type 0, document 0 and the current date
         ' and time as a string.
         unEncabezado.tipref1 = 0
         unEncabezado.docref1 = 0
         unEncabezado.fecref1 = Date.Now.ToString

         unEncabezado.tipref2 = 0
         unEncabezado.docref2 = 0
         unEncabezado.fecref2 = Date.Now.ToString

         unEncabezado.tipref3 = 0
         unEncabezado.docref3 = 0
         unEncabezado.fecref3 = Date.Now.ToString

         unEncabezado.tipref4 = 0
         unEncabezado.docref4 = 0
         unEncabezado.fecref4 = Date.Now.ToString
         unEncabezado.tipref5 = 0
         unEncabezado.docref5 = 0
         unEncabezado.fecref5 = Date.Now.ToString

         ' Slots are filled in order, one per dictionary entry: the odd slots get type 802 and the
         ' even slots 801. For example, two entries fill slot 1 with 802 and slot 2 with 801, with
         ' each date taken from the entry's value.
         If Not documentosref.Count < 1 Then
            unEncabezado.tipref1 = 802
            unEncabezado.docref1 = documentosref.Keys(0)
            unEncabezado.fecref1 = documentosref(documentosref.Keys(0).ToString)
         End If
         If Not documentosref.Count < 2 Then
            unEncabezado.tipref2 = 801
            unEncabezado.docref2 = documentosref.Keys(1)
            unEncabezado.fecref2 = documentosref(documentosref.Keys(1).ToString)
         End If
         If Not documentosref.Count < 3 Then
            unEncabezado.tipref3 = 802
            unEncabezado.docref3 = documentosref.Keys(2)
            unEncabezado.fecref3 = documentosref(documentosref.Keys(2).ToString)
         End If
         If Not documentosref.Count < 4 Then
            unEncabezado.tipref4 = 801
            unEncabezado.docref4 = documentosref.Keys(3)
            unEncabezado.fecref4 = documentosref(documentosref.Keys(3).ToString)

         End If
         If Not documentosref.Count < 5 Then
            unEncabezado.tipref5 = 802
            unEncabezado.docref5 = documentosref.Keys(4)
            unEncabezado.fecref5 = documentosref(documentosref.Keys(4).ToString)
         End If


         unEncabezado.glosa = txtGlosa.Text
         unEncabezado.coment = comentario()

         unEncabezado.flgimp = "N"
         ' Headers flagged desde_guia set saltarstock to 1, and all others set it to 0.
         If unEncabezado.desde_guia Then
            saltarstock = 1
         Else
            saltarstock = 0
         End If
         ' If the save fails and pkregistro is set, the folio is reported as already in use; any
         ' other failure gives no message here.
         If unEncabezado.Grabar(codigobodega, True, False) Then
            todo_ok = True
         Else
            todo_ok = False
            If unEncabezado.pkregistro Then
               Call Alerta_Msgbox("Folio en Uso", "Alerta")
            End If
         End If

         If todo_ok Then
            ' Fields shared by all lines are set once here. Fields set only in some passes keep
            ' the previous row's value in rows that skip them.
            unDetalle.Leer_Detalle()
            unDetalle.numinv = folio
            unDetalle.Grudoc = Cmb_TipoDoctoGrupo.SelectedValue

            unDetalle.fecdoc = Me.dtpFecdoc.Value.ToString
            unDetalle.codbod = unEncabezado.codbod
            unDetalle.unialt = "0"
            unDetalle.boddes = "0"
            unDetalle.salcan = "0"
            unDetalle.costo = "0"
            unDetalle.Operatoria = Operatoria
            Dim numlinea As Integer = 0
            ' numlinea gives the rows line numbers 1, 2, 3 and so on, in grid order.
            For Each registro As DataGridViewRow In DgvDetalle.Rows
               numlinea = numlinea + 1
               codbus = registro.Cells(Me.Columncodbus.Index).Value
               cantidad = registro.Cells(Me.OrigenColumnCantidad.Index).Value
               preuni = registro.Cells(Me.IngresoColumnPrecio.Index).Value
               ' pretot is the product of the price and quantity cells.
               pretot = (preuni * cantidad)
               glolin = ""

               unDetalle.codbus = codbus
               unDetalle.nomart = nomart

               codigobus = codbus
               ' The article lookup runs only for a non-empty code. When it finds nothing, family,
               ' subfamily and article are blanked and the unit is set to 1.
               If codigobus <> "" Then
                  unArticulo.codbar = ""
                  If unArticulo.Leer Then
                     unDetalle.codfam = unArticulo.codfam
                     unDetalle.codsub = unArticulo.codsub
                     unDetalle.codart = unArticulo.codart
                     unDetalle.nomart = unArticulo.nomart
                     unDetalle.coduni = unArticulo.coduni
                  Else
                     unDetalle.codfam = ""
                     unDetalle.codsub = ""
                     unDetalle.codart = ""
                     unDetalle.nomart = nomart
                     unDetalle.coduni = 1
                  End If

               End If

               unDetalle.numlin = numlinea
               ' Quantities and prices are stored with a decimal point in place of the grid's
               ' comma.
               unDetalle.cantidad = cantidad.Replace(",", ".")
               unDetalle.canalt = (registro.Cells(Me.kgs.Index).Value).ToString.Replace(",", ".")

               unDetalle.preuni = preuni.Replace(",", ".")
               unDetalle.pretot = pretot.Replace(",", ".")
               ' canalt is the kgs cell rounded to a whole number by CInt, so 245,6 gives 246 for
               ' the @peso placeholder.
               canalt = CInt(registro.Cells(Me.kgs.Index).Value)
               glolin = ""


               ' A row whose origin type is 9999 gets no description text, so glolin stays empty.
               If registro.Cells(Me.ColumnTipoOrigen.Index).Value <> 9999 Then
                  ' destino 0 uses the short templates. Any other value uses the long ones, which
                  ' add the ODEPA value, the brand and the left and right kilos.
                  If destino = 0 Then
                     Select Case registro.Cells(Me.ColumnTipoOrigen.Index).Value

                        Case 1
                           glolin = "@peso Kgs. x @precio –  C.Nro. @cert - @danimal #@nanimal "
                        Case 2
                           glolin = "@peso Kgs. x @precio – Porcino #@nanimal"
                        Case 3
                           glolin = "@peso Kgs. x @precio – Cordero #@nanimal"
                        Case 4
                           glolin = "@peso Kgs. x @precio – Oveja #@nanimal"
                        Case 5
                           glolin = "@peso Kgs. x @precio – Equino #@nanimal"
                        Case 6
                           glolin = "@peso Kgs. x @precio – Equino #@nanimal"
                     End Select
                     ' Each placeholder is replaced from the row. If the origin type matches no
                     ' case, glolin is still empty, every Replace does nothing, and only the row's
                     ' own glosa is added later.
                     glolin = glolin.Replace("@peso", FormatNumber(canalt, 0))
                     glolin = glolin.Replace("@precio", FormatCurrency(CInt(registro.Cells(Me.ColumnPrecioLista.Index).Value), 0))
                     glolin = glolin.Replace("@cert", registro.Cells(Me.ColumncERT.Index).Value)
                     glolin = glolin.Replace("@danimal", registro.Cells(Me.ColumnClase.Index).Value)
                     glolin = glolin.Replace("@nanimal", registro.Cells(Me.ColumnNumFaena.Index).Value)
                     ' The slaughter date is added only when the cell holds a value IsDate
                     ' accepts.
                     If IsDate(registro.Cells(Me.ColumnFechaFaena.Index).Value) Then
                        glolin = glolin & " Fecha Faena " & Convert.ToDateTime(registro.Cells(Me.ColumnFechaFaena.Index).Value).ToShortDateString
                     End If
                  Else
                     Select Case registro.Cells(Me.ColumnTipoOrigen.Index).Value
                        Case 1
                           glolin = "@peso Kgs. x @precio – C. Nro. @cert – @danimal Nro.@nanimal (@marca) – Valor 5% a @odepa - (@izq/@der)"
                        Case 2
                           glolin = "@peso Kgs. x @precio – Porcino Nro. @nanimal (@marca) – Valor 5% a @odepa"
                        Case 3
                           glolin = "@peso Kgs. x @precio – Cordero Nro. @nanimal (@marca) – Valor 5% a @odepa"
                        Case 4
                           glolin = "@peso Kgs. x @precio – Oveja Nro. @nanimal (@marca) – Valor 5% a @odepa"
                        Case 5
                           glolin = "@peso Kgs. x @precio – Equino Nro. @nanimal (@marca) – Valor 5% a @odepa - (@izq/@der)"
                        Case 6
                           glolin = "@peso Kgs. x @precio – Equino Nro. @nanimal (@marca) – Valor 5% a @odepa - (@izq/@der)"
                     End Select

                     glolin = glolin.Replace("@peso", FormatNumber(canalt, 0))
                     glolin = glolin.Replace("@precio", FormatCurrency(CInt(registro.Cells(Me.ColumnPrecioLista.Index).Value), 0))
                     glolin = glolin.Replace("@cert", registro.Cells(Me.ColumncERT.Index).Value)
                     glolin = glolin.Replace("@danimal", registro.Cells(Me.ColumnClase.Index).Value)
                     glolin = glolin.Replace("@nanimal", registro.Cells(Me.ColumnNumFaena.Index).Value)
                     ' The ODEPA price, the left and right kilos and the weight are formatted with
                     ' no decimals.
                     glolin = glolin.Replace("@odepa", FormatCurrency(registro.Cells(Me.Columnprecioodepa.Index).Value, 0))
                     glolin = glolin.Replace("@izq", FormatNumber(registro.Cells(Me.ColumnKgsIzq.Index).Value, 0))
                     glolin = glolin.Replace("@der", FormatNumber(registro.Cells(Me.ColumnKgsDer.Index).Value, 0))
                     glolin = glolin.Replace("@marca", registro.Cells(Me.ColumnMarca.Index).Value)

                  End If
                  ' The row's own glosa is added after a space. TrimStart then drops the leading
                  ' space when no template text came before it.
                  glolin += " " & registro.Cells(Me.glosa.Index).Value

                  glolin = glolin.TrimStart(" ")
               End If
               unDetalle.glolin = glolin
               ' The discount percentage and amount come from form-level fields, not from the row.
               unDetalle.porcdescuento = porcedescuento.Replace(",", ".")
               unDetalle.descuento = descuento.Replace(",", ".")
               unDetalle.adicional = registro.Cells(Me.montoadicional.Index).Value.ToString().Replace(",", ".")
               unDetalle.porcadicional = registro.Cells(Me.porcadicional.Index).Value.ToString.Replace(",", ".")
               unDetalle.tip_adicional = registro.Cells(Me.ColummImpuesto.Index).Value
               unDetalle.codcen = 0
               unDetalle.codana = 0
               unDetalle.costo = 0
               unDetalle.costoBodega = 0
               unDetalle.stockGral = 0
               unDetalle.stockBodega = 0
               unDetalle.saldoGral = 0
               ' Cost and stock fields are zeroed for every line, and the cost date is set to 1
               ' January 1900.
               unDetalle.fechacosto = DateSerial(1900, 1, 1)

               ' factor is the screen's VAT rate over 100 (0 on an exempt document). A rate
               ' of 19 gives 0.19, so a price of 1000 gives a gross price of 1190. The price is
               ' taken as the grid gave it, with its comma decimal.
               Dim factor As Decimal = poriva
               factor = factor / 100
               unDetalle.preunibruto = preuni * (1 + factor)
               ' The gross price is stored as text with its comma turned into a decimal point.
               unDetalle.preunibruto = unDetalle.preunibruto.Replace(",", ".")

               ' The first line that fails to save ends the loop. The header and any lines already
               ' saved are not undone here.
               If unDetalle.Grabar_Detalle() Then
                  todo_ok = True
               Else
                  todo_ok = False
                  Exit For
               End If
            Next

         End If
         ' A failed header or line save returns False before the owner form is told about the
         ' document.
         If Not todo_ok Then
            Return False
         End If
         'actualizr correlativo 
         If masivo Then
            ' masivo decides which owner form type Owner is cast to. That form then receives the
            ' SII code and folio of the new document.
            CType(Me.Owner, FrmGeneracionMasiva).ActualizaDocumentos(unEncabezado.codsii, unEncabezado.numinv)
         Else
            CType(Me.Owner, FrmMovimiento).ActualizaDocumentos(unEncabezado.codsii, unEncabezado.numinv)
         End If
         generacionok = True
      Catch ex As SqlClient.SqlException

         ' SQL errors and all other exceptions are handled the same way: the stack trace is logged
         ' to dirdellog with an alert, and the function returns False.
         Log(dirdellog, String.Format("ERROR – ‘{0}’", "Problemas al Grabar Documento "), ex.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta")
         Return False
      Catch ex As Exception
         Log(dirdellog, String.Format("ERROR – ‘{0}’", "Problemas al Grabar Documento "), ex.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta")
         Return False
      End Try
      ' The balloon shows the type and folio. The new document is opened only if the dialog's
      ' checkbox was ticked.
      If generacionok Then

         Mensaje_Balloom(FrmMenu, Cmb_TipoDocto.Text & " - N°" & folio, "Generado Correctamente", 3, ToolTipIcon.Info)

         If FrmNumeroDoctoDespacho2.CheckBoxX1.Checked Then
            FrmMenu.AbriDocumento(Cmb_TipoDocto.SelectedValue, Cmb_TipoDoctoGrupo.SelectedValue, unEncabezado.numinv)
         End If

      End If
      ' The form closes only after success; a failed save or a logged exception leaves it open.
      Me.Close()
      Return True
   End Function

End Class
