Imports CtrEncColor
Imports DevComponents.Editors
Imports DevComponents.DotNetBar.Controls
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports System.Data.SqlClient

Partial Public Class FrmGeneracionFactura
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


    ''' <summary>
    ''' Saves the selected lines as a new document in one transaction: detail rows from dtlineas_NP
    ''' into VenDetalle, then the header built by sql_encabezado, then one CotReferencias row per
    ''' row of referencias. Only after the commit does it refresh the grid, show the balloon and,
    ''' when abrirdoc is set, open the saved document.
    ''' </summary>
    Private Sub Grabar(Optional ByVal documentoss As String = "")


        ' Cleared first so that only a successful commit leads to the balloon and the opening of
        ' the document at the end.
        generacionok = False
        codigodoc = Cmb_TipoDocto.SelectedValue
        codigogru = Cmb_TipoDoctoGrupo.SelectedValue

        ' Emptied before the dialog is shown, so a folio that is still empty once the dialog
        ' closes means nothing is saved and no connection is opened.
        folio = ""

        ' The text passed to the dialog through Tag is built from the chosen document type and
        ' then upper-cased.
        FrmNumeroDoctoDespacho2.Tag = "Nota de Pedido a " & Cmb_TipoDocto.Text
        FrmNumeroDoctoDespacho2.Tag = FrmNumeroDoctoDespacho2.Tag.ToString.ToUpper
        FrmNumeroDoctoDespacho2.ShowDialog()

        If folio = "" Then Exit Sub


        Dim insdet As String = ""

        Dim SQLCn As New SqlConnection(StrCon)
        SQLCn.Open()

        ' All three groups of inserts share this transaction, so a rollback in either Catch
        ' removes the detail lines, the header and the references together.
        Dim trans As SqlTransaction = SQLCn.BeginTransaction

        Try
            ' Detail lines are numbered from 1 in the row order of dtlineas_NP.
            Dim numlinea As Integer = 0

            'insercion de las lineas en detalles
            For Each fila As DataRow In dtlineas_NP.Rows
                numlinea += 1

                codfam = fila("codfam").ToString
                codsub = fila("codsub").ToString
                codart = fila("codart").ToString
                nomart = fila("nomart").ToString
                codbus = fila("cod_articulo").ToString
                coduni = fila("coduni").ToString
                cantidad = fila("Cant_a_Des").ToString
                porcedescuento = fila("porcdescuento").ToString
                descuento = fila("descuento").ToString

                salcan = ""
                unialt = ""
                canalt = ""
                preuni = fila("precio")

                ' Line total is unit price times quantity. Example: a price of 1500 and a quantity
                ' of 4 give 6000.
                pretot = preuni * cantidad
                glolin = fila("glosa")


                insdet = ""

                ' Text fields go in as parameters. Numeric fields are concatenated after a leading
                ' "0", so an empty value becomes 0 and "12" becomes "012", which SQL reads as 12.
                insdet = "INSERT INTO VenDetalle (coddoc, grudoc, numinv, numlin, codfam, codsub, codart, nomart, codbus,	coduni, cantidad,"
                insdet = insdet & "salcan, unialt, canalt, preuni, pretot, "
                insdet = insdet & "codbod, boddes, glolin, costo, fecent, "
                insdet = insdet & "fecdoc,	loging, fecing, logmod, fecmod,porcdescuento,descuento) "
                insdet = insdet & "VALUES ( "
                insdet = insdet & "  0" & codigodoc
                insdet = insdet & " ,0" & grupodoc
                insdet = insdet & " ,0" & folio
                insdet = insdet & " ,0" & numlinea
                insdet = insdet & " ,@codfam"
                insdet = insdet & " ,@codsub"
                insdet = insdet & " ,@codart"
                insdet = insdet & " ,@nomart"
                insdet = insdet & " ,@codbus"
                insdet = insdet & " ,0" & coduni
                ' The decimal comma is swapped for a point so SQL can parse the literal. Example:
                ' "2,5" becomes "02.5".
                insdet = insdet & " ,0" & cantidad.Replace(",", ".")
                insdet = insdet & " ,0" & salcan
                insdet = insdet & " ,0" & unialt
                insdet = insdet & " ,0" & canalt
                insdet = insdet & " ,0" & preuni.Replace(",", ".")
                insdet = insdet & " ,0" & pretot.Replace(",", ".")
                insdet = insdet & " ,0" & codbod
                insdet = insdet & " ,0" & boddes
                insdet = insdet & " ,@glolin"
                insdet = insdet & " ,0" & costo
                ' The entry, document, creation and modification dates all come from the server
                ' clock through GETDATE.
                insdet = insdet & ", GETDATE()"
                insdet = insdet & ", GETDATE()"
                insdet = insdet & " ,'" & login_id & "'"
                insdet = insdet & ", GETDATE()"
                insdet = insdet & " ,'" & login_id & "'"
                insdet = insdet & ", GETDATE()"
                insdet = insdet & " ,0" & porcedescuento.Replace(",", ".")
                insdet = insdet & " ,0" & descuento.Replace(",", ".")
                insdet = insdet & " )"

                ' SqlClient requires every command on a connection with an open transaction to
                ' carry that transaction, so each command is given trans before it runs.
                Dim Sqlcom As New SqlCommand(insdet, SQLCn)
                Sqlcom.Parameters.AddWithValue("@codfam", codfam)
                Sqlcom.Parameters.AddWithValue("@codsub", codsub)
                Sqlcom.Parameters.AddWithValue("@codart", codart)
                Sqlcom.Parameters.AddWithValue("@nomart", nomart)
                Sqlcom.Parameters.AddWithValue("@codbus", codbus)
                Sqlcom.Parameters.AddWithValue("@glolin", glolin)
                Sqlcom.Transaction = trans
                Sqlcom.ExecuteNonQuery()

            Next fila

            ' The header is inserted after the detail lines. Only @glosa, @rutcte and @codcen are
            ' placeholders in the text from sql_encabezado, so these three values must be added
            ' here.
            Dim incomdet As New SqlCommand(sql_encabezado, SQLCn)
            incomdet.Parameters.AddWithValue("@glosa", txtGlosa.Text)
            ' Dots are removed from the customer id. Example: "1.234" becomes "1234".
            incomdet.Parameters.AddWithValue("@rutcte", txtRutcte.Text.Replace(".", "").Replace(".", ""))
            incomdet.Parameters.AddWithValue("@codcen", "0" & TxtCodcen.Text)
            incomdet.Transaction = trans
            incomdet.ExecuteNonQuery()

            'actualiza referencias=============================================================================================================

            Pedidos = New ClsPedido(StrCon)

            Dim contref As Integer = 0
            Dim qupdref As String = ""
            ' Each reference row links an order number and article code to this document's CodSII
            ' type and folio, together with the quantity taken from that row.
            For Each rw As DataRow In referencias.Rows
                Pedidos.numdoc = rw("Num_NP").ToString
                Pedidos.cod_articulo = rw("Cod_Bus").ToString
                Pedidos.cantidad_des = rw("Cantidad").ToString
                Pedidos.tip_ref = Documentos.CodSII
                Pedidos.num_ref = folio

                qupdref = " INSERT INTO [CotReferencias] "
                qupdref = qupdref & " ([Num_NP]"
                qupdref = qupdref & ",[Cod_bus]"
                qupdref = qupdref & ",[Tip_ref]"
                qupdref = qupdref & ",[Num_ref]"
                qupdref = qupdref & ",[Cantidad])"
                qupdref = qupdref & " VALUES ( @Num_NP"
                qupdref = qupdref & "         ,@Cod_bus"
                qupdref = qupdref & "         ," & Documentos.CodSII
                qupdref = qupdref & "         ," & folio
                qupdref = qupdref & "         ," & rw("Cantidad").ToString.Replace(",", ".")
                qupdref = qupdref & " )"

                Dim Sqlref As New SqlCommand(qupdref, SQLCn)
                Sqlref.Parameters.AddWithValue("@Num_NP", rw("Num_NP").ToString)
                Sqlref.Parameters.AddWithValue("@Cod_bus", rw("Cod_Bus").ToString)
                Sqlref.Transaction = trans
                Sqlref.ExecuteNonQuery()


                contref += 1
            Next

            ' If the number of inserted references differs from the row count of referencias, an
            ' alert is shown and the method returns before the commit, so generacionok stays
            ' False.
            If contref <> referencias.Rows.Count Then
                Alerta_Msgbox("No fue Posible Guardar Referencias", "Alerta")
                Exit Sub
            End If
            'FIN actualiza referencias=============================================================================================================


            trans.Commit()
            SQLCn.Close()

            ' Set only after the commit, so the balloon and the opening step below run only for a
            ' saved document.
            generacionok = True

            ' Genera_Grid resets gridok to False, so the discount handlers and the price-list
            ' handler no longer recalculate until CalculaTotales sets it to True again.
            Genera_Grid("", "", "")

        Catch ex As SqlException
            ' Any failure in the inserts rolls back the whole document, and the stack trace is
            ' logged with an alert.
            trans.Rollback()
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Problemas al Grabar Documento "), ex.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta")
        Catch exx As Exception
            trans.Rollback()
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Problemas al Grabar Documento "), exx.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta")

        End Try

        If generacionok = False Then
            Exit Sub
        End If

        Mensaje_Balloom(FrmMenu, Cmb_TipoDocto.Text & " - N°" & folio, "Generado Correctamente", 3, ToolTipIcon.Info)

        If abrirdoc Then
            ' Pending UI messages, such as the balloon, are processed before the document is
            ' opened.
            Application.DoEvents()

            abrir(Cmb_TipoDocto.SelectedValue, Cmb_TipoDoctoGrupo.SelectedValue, folio)

        End If

    End Sub

#Region "GRABAR ENCABEZADO"

    ''' <summary>
    ''' Builds the header INSERT from form state. Each appended value lines up by position with the
    ''' column list, so adding a column needs a value at the same place. Combo values get a "0"
    ''' prefix, so an empty selection becomes 0. Subtotal and neto both take prec, and the iva
    ''' column takes poriva.
    ''' </summary>
    Private Function sql_encabezado() As String
        Dim qupdate As String = ""
        qupdate = "insert into VenEncabezado ("

        qupdate = qupdate & " grudoc ,	coddoc , codsii , numinv ,numleg ,fecdoc ,fecven ,rutcte ,tipref1,docref1,tipref2,docref2,"
        qupdate = qupdate & "tipref3,docref3,codmon ,monpar ,codbod ,boddes ,codcen ,flgimp ,glosa,gloser,subtotal,descuentos,"
        qupdate = qupdate & "recargos,neto,iva,total,codpag ,plapag ,codlis,codloc,codcon,	codsuc,		exento,"
        qupdate = qupdate & "codven,		pattra,	ruttra,		digtra,	dirdes,		regdes,	ciudes,		comdes,	coment,		motivo,		codana, loging ,fecing ,"
        qupdate = qupdate & "logmod ,	fecmod,	fecref1,	fecref2,	fecref3)  values ("
        qupdate = qupdate & grupodoc

        qupdate = qupdate & ", " & codigodoc
        qupdate = qupdate & ", " & codigosii
        qupdate = qupdate & ", " & folio
        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", GETDATE()"
        qupdate = qupdate & ", GETDATE()"


        qupdate = qupdate & ", @rutcte"
        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", 0"

        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", 0"

        qupdate = qupdate & ", 0" & CmbCodmon.SelectedValue

        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", 0" & CmbCodbod.SelectedValue
        qupdate = qupdate & ", 0"

        qupdate = qupdate & ", @codcen"
        qupdate = qupdate & ", ''"
        qupdate = qupdate & ", @glosa"
        qupdate = qupdate & ", ''"
        qupdate = qupdate & ", 0" & prec
        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", 0"

        qupdate = qupdate & ", 0" & prec
        qupdate = qupdate & ", 0" & poriva
        qupdate = qupdate & ", 0"

        qupdate = qupdate & ", 0" & CmbCodPag.SelectedValue
        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", 0" & CmbCodlis.SelectedValue
        qupdate = qupdate & ", 0" & CmbCodSucursalEmpresa.SelectedValue
        qupdate = qupdate & ", 0" & CmbCodcon.SelectedValue
        qupdate = qupdate & ", 0" & CmbCodSucCliente.SelectedValue
        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", 0" & CmbCodven.SelectedValue
        qupdate = qupdate & ", ''"
        qupdate = qupdate & ", 0"
        qupdate = qupdate & ", ''"
        qupdate = qupdate & ", ''"
        qupdate = qupdate & ", ''"
        qupdate = qupdate & ", ''"
        qupdate = qupdate & ", ''"
        qupdate = qupdate & ", ''"
        ' Addition binds tighter than &, so the index plus 1 is computed first. No selection (-1)
        ' gives "00", and index 0 gives "01".
        qupdate = qupdate & ", 0" & CmbMotivo.SelectedIndex + 1
        qupdate = qupdate & ", 0" & CmbCodAna.SelectedValue
        qupdate = qupdate & ", '" & login_id & "'"
        ' FechaSrv is embedded as quoted text, so its format must be one that SQL Server can parse
        ' as a date.
        qupdate = qupdate & ", '" & FechaSrv & "'"
        qupdate = qupdate & ", '" & login_id & "'"
        qupdate = qupdate & ", '" & FechaSrv & "'"
        qupdate = qupdate & ", GETDATE() "
        qupdate = qupdate & ", GETDATE() "
        qupdate = qupdate & ", GETDATE() "
        qupdate = qupdate & " )"


        Return qupdate
    End Function

    ''' <summary>
    ''' Loads order coddoc 2 with the given number into the header controls. When Leer returns
    ''' False, the controls are left as they were.
    ''' </summary>
    Private Sub carga_encabezado(numdoc As String)

        Pedidos = New ClsPedido(StrCon)

        Pedidos.coddoc = 2
        Pedidos.numdoc = numdoc
        If Pedidos.Leer Then

            txtRutcte.Text = Pedidos.cliente
            ' Called after the customer is set and before CmbCodSucCliente is assigned, so the
            ' branch value is chosen from the refreshed list.
            CargaComboSucursales()
            CmbCodSucCliente.SelectedValue = Pedidos.sucursal
            CmbCodcon.SelectedValue = Pedidos.contacto
            CmbCodSucCliente.SelectedValue = Pedidos.sucursal
            CmbCodAna.SelectedValue = Pedidos.analisis
            CmbCodmon.SelectedValue = Pedidos.moneda
            CmbCodlis.SelectedValue = Pedidos.listaprecio
            CmbCodven.SelectedValue = Pedidos.vendedor
            ' When codloc is empty, company branch 1 is selected.
            CmbCodSucursalEmpresa.SelectedValue = IIf(Pedidos.codloc = vbNullString, 1, Pedidos.codloc)
            CmbCodbod.SelectedValue = Pedidos.codbod
            CmbCodPag.SelectedValue = Pedidos.forma_pago
            txtGlosa.Text = ""
            ' When tasa is Nothing, an exchange rate of 1 is shown.
            txtMonpar.Text = IIf(IsNothing(Pedidos.tasa), 1, Pedidos.tasa)
            TxtCodcen.Text = Pedidos.costo

            Consulta_cc()

        End If


    End Sub

#End Region

    Private Sub BalloonTip1_BalloonDisplaying(ByVal sender As Object, ByVal e As System.EventArgs) Handles BalloonTip1.BalloonDisplaying

    End Sub

    ''' <summary>
    ''' Converts the typed percentage into a rounded amount, then recomputes the percentage from
    ''' that amount so the two agree. Example: a subtotal of 333 at 10% gives 33.3, which rounds to
    ''' 33, and the percentage becomes about 9.91. Conversion errors are swallowed.
    ''' </summary>
    Private Sub TxtPordes_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPordes.Validated
        Try
            pretot = TxtTotal_sub.Text
            Dim porcentaje As Decimal
            porcentaje = TxtPordes.Text

            TxtDescuento.Text = Math.Round(pretot * (porcentaje / 100))

            TxtPordes.Text = CDbl(TxtDescuento.Text) / CDbl(pretot) * 100

        Catch ex As Exception

        End Try
        ' Totals are recalculated only while gridok is True.
        If gridok Then CalculaTotales()

    End Sub


    ''' <summary>
    ''' Converts the typed amount into a percentage rounded to a whole number, then recomputes the
    ''' amount from it. Example: a subtotal of 1000 and an amount of 123 give 12.3%, which becomes
    ''' 12%, and the amount becomes 120. A percentage above MaxValue is replaced by the control's
    ''' current value.
    ''' </summary>
    Private Sub TxtDescuento_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDescuento.Validated

        Try
            pretot = TxtTotal_sub.Text
            Dim porcentaje As Decimal
            porcentaje = CDbl(TxtDescuento.Text) / CDbl(pretot) * 100

            If porcentaje > TxtPordes.MaxValue Then
                porcentaje = TxtPordes.Value
            End If

            TxtPordes.Text = Math.Round(porcentaje)

            TxtDescuento.Text = Math.Round(pretot * (porcentaje / 100))

        Catch ex As Exception

        End Try
        If gridok Then CalculaTotales()

    End Sub

    ''' <summary>
    ''' Enter moves focus between the percentage and amount fields. Leaving one field fires its
    ''' Validated handler, which updates the other.
    ''' </summary>
    Private Sub TxtPordes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPordes.KeyPress


        If e.KeyChar = ChrW(Keys.Enter) Then
            TxtDescuento.Focus()
            e.Handled = True
        End If

    End Sub

    Private Sub TxtDescuento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDescuento.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            TxtPordes.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Recomputes discount, net, VAT and total from the total fields. Net is subtotal minus
    ''' discount minus exempt, and VAT rounds half up through +0.5 and truncation. Example: a
    ''' subtotal of 100000 at 10% with no exempt amount gives a net of 90000, and with poriva 19 the
    ''' VAT is 17100.
    ''' </summary>
    Private Sub tot_descuentos()
        Dim sub_ As Double
        Dim dsc_ As Double
        Dim iva_ As Double
        Dim tot_ As Double
        Dim exe_ As Double
        Dim adi_ As Double

        adi_ = TxtTotal_adi.Text
        exento = CDbl(TxtTotal_exe.Text)
        subt = CDbl(TxtTotal_sub.Text)
        pordesc = CDbl(TxtPordes.Value)


        TxtDescuento.Value = subt * (pordesc / 100)
        desc = CDbl(TxtDescuento.Text)

        ' Formatting to a whole number and assigning back to a Double rounds the net to units.
        sub_ = Format(subt - desc - exento, "###,###,###,##0")

        poriva = CDbl(poriva)
        Dim piva As Double
        Dim vpiva As Double
        piva = poriva / 100
        neto = sub_
        vpiva = neto * piva + 0.5
        vpiva = Math.Truncate(vpiva)

        iva_ = Format(vpiva, "###,###,###,##0")
        iva = iva_

        neto = sub_

        tot_ = Format((neto + iva + exento + adi_), "###,###,###,##0")

        TxtTotal_tot.Text = CStr(tot_)
        TxtTotal_exe.Text = CStr(exento)
        TxtTotal_iva.Text = CStr(iva_)
        TxtTotal_sub.Text = CStr(subt)
        TxtTotal_net.Text = CStr(sub_)
        TxtTotal_adi.Text = Format(adi_, "###,###,###,##0")

    End Sub

#Region "COMENTARIO"

    ''' <summary>
    ''' Joins the ten comment boxes with " ^ ", then removes trailing empty slots. Each pass trims
    ''' trailing spaces and then trailing carets, which removes one empty slot, so ten passes cover
    ''' the nine separators. Example: with only the first two boxes filled, the result is "a ^ b".
    ''' Empty slots in the middle are kept.
    ''' </summary>
    Private Function comentario() As String

        Dim litextos As String
        Dim vcontador As Integer

        litextos = TxtComent1.Text & " ^ " & TxtComent2.Text & " ^ " & TxtComent3.Text & " ^ " & TxtComent4.Text & " ^ " &
        TxtComent5.Text & " ^ " & TxtComent6.Text & " ^ " & TxtComent7.Text & " ^ " & TxtComent8.Text & " ^ " & TxtComent9.Text & " ^ " & TxtComent10.Text

        For vcontador = 1 To 10

            litextos = litextos.TrimEnd()
            litextos = litextos.TrimEnd("^")

        Next

        Return litextos

    End Function


#End Region


    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs)
        If gridok Then Genera_Grid("", "", "")
    End Sub

    Private Sub ButtonX2_Click_1(sender As Object, e As EventArgs)
        If gridok Then Genera_Grid("", "", "")
    End Sub

    Private Sub DtpFecEntrega_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Enter is turned into Tab to move to the next field.
        If e.KeyChar = ChrW(Keys.Enter) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Grid prices are read from the selected price list, so a change of list reprices the rows
    ''' while gridok is True.
    ''' </summary>
    Private Sub CmbCodlis_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbCodlis.SelectedValueChanged
        If gridok Then CalculaTotales()
    End Sub

    ''' <summary>
    ''' The conversion message is placed on the offending cell as its error text. Handling this
    ''' event stops the grid's default error dialog.
    ''' </summary>
    Private Sub DgvDetalle_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DgvDetalle.DataError
        Dim dgv As DataGridView = CType(sender, DataGridView)
        dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "Dataerror - " & e.Exception.Message
    End Sub

    Private Sub CmbCodlis_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCodlis.SelectedIndexChanged

    End Sub

End Class
