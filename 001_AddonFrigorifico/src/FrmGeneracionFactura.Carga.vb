' Prepares the invoice-generation form when it opens: it reads the calling mode from Tag and
' copies working data from the owner form, fills the lookup combos from SQL Server tables, resets
' the form and presets the document type, customer and branch. It then totals the detail grid and
' writes summary text into the comment boxes, using the owner's process and condemnation grids
' when not in bulk mode. Carga_tipo_doc applies the chosen document type to shared fields such as
' poriva, tipo_doc and lineas_det, and does nothing until cargarDocumentos has bound the document
' combos and set entro. Each loader opens its own connection to StrCon and binds a DataTable to
' one combo.
Imports DevComponents.DotNetBar
Imports System.Data.SqlClient
Imports Addon_Frigorifico.Empresa_Direccion
Imports System.Data

Partial Public Class FrmGeneracionFactura
    Inherits Office2007RibbonForm

    Private Sub FrmGeneracionFactura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Referencia externa para formareferencia
        datos = Tag
        ' masivo is True only when the first element of the array passed in Tag equals 1; the
        ' first equals sign is the assignment and the second is a comparison.
        masivo = datos(0) = 1

        'Reinicio
        If masivo = True Then
            ' In bulk mode the Owner must be a FrmGeneracionMasiva, otherwise a FrmMovimiento;
            ' CType throws InvalidCastException if the owner is of the other type.
            tablaodepa = CType(Owner, FrmGeneracionMasiva).tablaodepa
            destino = CType(Owner, FrmGeneracionMasiva).destino
        Else
            tablaodepa = CType(Owner, FrmMovimiento).tablaodepa
            ' Outside bulk mode, destino is the position of the owner's destination combo, not a
            ' stored value; the comment texts below branch on it being 1.
            destino = CType(Owner, FrmMovimiento).CmbDestino.SelectedIndex
        End If

        With DgvDetalle
            .AllowUserToAddRows = False
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .ColumnHeadersVisible = True
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .ScrollBars = ScrollBars.Both
            .BackColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .DisplayedRowCount(True)
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .RowHeadersVisible = False
            .RowsDefaultCellStyle.BackColor = Color.LightSteelBlue
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .BackgroundColor = Color.FromArgb(194, 217, 247)
        End With

        'INICIALIZACION DE VARIABLES
        unCliente = New Clientes(StrCon)
        Documentos = New ClsMDocumentos(StrCon)
        ParametrosVentas = New ParametrosVen(StrCon)
        unEncabezado = New ClsEncabezadoVen(StrCon)
        unDetalle = New ClsDetalleVen(StrCon)
        unArticulo = New Articulos(StrCon)
        unaFamilia = New Familias(StrCon)
        unimpuesto = New ClsImpuestos(StrCon)
        ListaPrecio = New ClsListaPrecio(StrCon)


        Parametros = New ClsParametros(StrCon)
        ' Parametros.Leer() is called without checking its result, unlike ParametrosVentas.Leer()
        ' on the next line.
        Parametros.Leer()
        If ParametrosVentas.Leer() Then
            ' The VAT rate starts as the sales-parameter rate; Carga_tipo_doc later replaces it
            ' for each chosen document.
            poriva = ParametrosVentas.moniva
        End If

        ' Caps the global discount field at the maximum from the sales parameters. This line runs
        ' whether or not ParametrosVentas.Leer() succeeded.
        TxtPordes.MaxValue = ParametrosVentas.Max_desc_global

        cargarDocumentos() 'carga tipos de documentos en combo

        CargaComboMoneda() 'carga monedas en combo
        CargaBodegas() ' carga bodegas en combo
        CargaListaPrecio() 'carga lista de precios en combo
        CargaLocales()
        CargaVendedor()
        CargaComboFormas()
        CargaAnalisis()

        ' Line counter is zeroed before limpiar() runs.
        cont_numlin = 0
        limpiar()

        'CODIGO (24-05-2010)
        Cmb_TipoDocto.Enabled = True
        ButtonX1.Enabled = True

        'Variables para agregar Impuestos adicionales 
        Imp_adicionales.Columns.Add("tip_impadi")
        Imp_adicionales.Columns.Add("porcadicional")
        Imp_adicionales.Columns.Add("montoadicional")

        'Columnas para encabezados referencias importados
        referencias.Columns.Add("Num_NP", GetType(String))
        referencias.Columns.Add("Cod_bus", GetType(String))
        referencias.Columns.Add("Cantidad", GetType(String))
        referencias.Columns.Add("Fecha_Entrega", GetType(DateTime))
        referencias.Columns.Add("Dirdes", GetType(String))

        'Posicionamineto de los combos
        Cmb_TipoDocto.SelectedValue = ParametrosVentas.default_docto
        txtRutcte.Focus()
        txtRutcte.Text = codigocte
        If CmbCodbod.Items.Count > 0 Then
            CmbCodbod.SelectedIndex = 0
        End If

        If CmbCodSucursalEmpresa.Items.Count > 0 Then
            ' Unlike the other combos, this one is set by value, selecting the branch whose codsuc
            ' is 0, not by position.
            CmbCodSucursalEmpresa.SelectedValue = 0
        End If
        If CmbCodven.Items.Count > 0 Then
            CmbCodven.SelectedIndex = 0
        End If

        If CmbCodPag.Items.Count > 0 Then
            CmbCodPag.SelectedIndex = 0
        End If

        'Cliente Preseleccionado
        If IsNumeric(codigocte) Then
            If codigocte > 0 Then
                ' The customer code was already copied into txtRutcte above. codigocte is cleared
                ' once the branch check below has seen it.
                Consulta_Cte()
            End If
        End If

        'Sucursal Preseleccionado
        If IsNumeric(codigocte) And IsNumeric(codigosuc) Then
            ' Both codes must be numeric and positive; And evaluates both comparisons, so the
            ' IsNumeric checks above protect the conversions.
            If codigocte > 0 And codigosuc > 0 Then
                CmbCodSucCliente.SelectedValue = codigosuc
            End If
        End If
        ' Clears the preset customer code after use so it is applied only on this load.
        If IsNumeric(codigocte) AndAlso codigocte > 0 Then codigocte = 0

        Dim drv As DataRowView

        'Carga las Totalizacion cuando son certificadas segun escuadron ( 07-JULIO-2010 )
        For Each fila As DataGridViewRow In DgvDetalle.Rows
            ' Certified totals count only rows whose origin type is not 9999 and whose certificate
            ' cell is not empty; each adds one animal and its kilos.
            If Not fila.Cells(ColumnTipoOrigen.Index).Value = 9999 Then 'No es despacho
                If Not fila.Cells(ColumncERT.Index).Value = "" Then 'ERT
                    totanimalescert += 1
                    totkiloscert += fila.Cells(kgs.Index).Value
                End If
            End If
        Next
        ' Called after the certified totals are gathered and before the general totals loop.
        CalculaTotales()
        ' General totals take every row whose origin type is not 9999, certified or not.
        For Each fila As DataGridViewRow In DgvDetalle.Rows
            If Not fila.Cells(ColumnTipoOrigen.Index).Value = 9999 Then
                totanimales += 1
                totkilos += fila.Cells(kgs.Index).Value
            End If
        Next

        Dim Decomiso As String

        Decomiso = ""

        ' In bulk mode only the first comment line is filled, with total kilos and animals.
        If masivo = True Then
            TxtComent1.Text = "TOTAL KILOS: " & totkilos
            TxtComent1.Text += " TOTAL ANIMALES: " & totanimales
        Else
            'Calcula Decomiso totales
            For Each filadec As DataGridViewRow In CType(Owner, FrmMovimiento).DgvProceso.Rows
                ' Only process rows whose condemnation flag equals 2 join the total-condemnation
                ' list, each as code(internal code) plus a comma. For example, codes 15 and 16
                ' with internal codes 301 and 302 give "15(301),16(302),".
                If filadec.Cells("ColumnDecomiso").Value = 2 Then
                    Decomiso += filadec.Cells("ColumnCodigoProceso").Value & "(" & filadec.Cells("ColumnCodigoInternoProceso").Value & ")"
                    Decomiso += ","
                End If
            Next

            TxtComent1.Text = "FECHA FAENAMIENTO " & dtpFecdoc.Value.ToShortDateString

            ' When destino is 1, comments 2 to 6 hold origin, business reference, condemnations by
            ' column, totals and total condemnations; otherwise comment 2 holds totals and comment
            ' 3 condemnations.
            If destino = 1 Then
                Dim Procedencia As String
                Procedencia = "PROCEDENCIA:"
                ' Position 0 of the origin-type combo is written as PREDIO, and any other position
                ' as FERIA.
                Procedencia += IIf(CType(Owner, FrmMovimiento).ComboBoxtIPOoRIGEN.SelectedIndex = 0, "PREDIO ", "FERIA")
                Procedencia += " " & CType(Owner, FrmMovimiento).CmbOrigenPredioFeria.Text
                ' The commune combo must be bound to rows with a nomcomuna column and have a
                ' selection, otherwise drv.Item fails.
                drv = CType(Owner, FrmMovimiento).CmbComcte.SelectedItem
                Procedencia += " COMUNA:" & drv.Item("nomcomuna")
                Procedencia += " REGIÓN:" & CType(Owner, FrmMovimiento).CmbRegion.Text
                Procedencia += " CIUDAD:" & CType(Owner, FrmMovimiento).TxtCiudad.Text
                TxtComent2.Text = Procedencia
                'Condiciones de despacho

                Dim negocio As String

                negocio = CType(Owner, FrmMovimiento).CmbTipoReferencia.Text
                negocio += " Nro." & CType(Owner, FrmMovimiento).TxtGuiaFactura.Text
                negocio += " FMA Nro." & CType(Owner, FrmMovimiento).LibreTransito.Text

                TxtComent3.Text = negocio

                'Decomisos
                Dim tmpDecomiso As String
                Dim bandera As Boolean = False
                tmpDecomiso = "DECOMISOS "
                For Each filadec As DataGridViewRow In CType(Owner, FrmMovimiento).DgvDeco.Rows
                    For Each [cdec] As DataGridViewCell In filadec.Cells
                        ' Every cell in every condemnation row with a value above zero adds
                        ' "header: value,"; cells from columns A=2 and B=1 give "DECOMISOS A: 2,B:
                        ' 1," before the trim.
                        If [cdec].Value > 0 Then
                            tmpDecomiso += [cdec].OwningColumn.HeaderText & ": " & [cdec].Value
                            tmpDecomiso += ","
                            bandera = True
                        End If
                    Next
                Next

                ' bandera keeps the text box empty when no cell counted, instead of showing the
                ' bare "DECOMISOS " prefix.
                If bandera = True Then
                    TxtComent4.Text = tmpDecomiso.TrimEnd(",")
                Else
                    TxtComent4.Text = ""
                End If


                TxtComent5.Text = "TOTAL KILOS: " & totkilos
                TxtComent5.Text += " TOTAL ANIMALES: " & totanimales

                If Not Decomiso = "" Then
                    ' Appends to whatever comment 6 already holds, and only when at least one
                    ' process row had flag 2; TrimEnd drops the trailing comma.
                    TxtComent6.Text += "DECOMISOS TOTALES " & Decomiso.TrimEnd(",")
                End If

            Else
                TxtComent2.Text = "TOTAL KILOS: " & totkilos
                TxtComent2.Text += " TOTAL ANIMALES: " & totanimales

                Dim bandera As Boolean = False

                Dim tmpDecomiso As String
                tmpDecomiso = "DECOMISOS "
                ' Same cell scan as the destino 1 branch, but the result goes to comment 3.
                For Each filadec As DataGridViewRow In CType(Owner, FrmMovimiento).DgvDeco.Rows
                    For Each [cdec] As DataGridViewCell In filadec.Cells
                        If [cdec].Value > 0 Then
                            tmpDecomiso += [cdec].OwningColumn.HeaderText & ": " & [cdec].Value
                            tmpDecomiso += ","
                            bandera = True
                        End If
                    Next
                Next

                If bandera = True Then
                    TxtComent3.Text = tmpDecomiso.TrimEnd(",")
                Else
                    TxtComent3.Text = ""
                End If

            End If
        End If

    End Sub

#Region "COBRAS"
    Private Sub CargaComboFormas()
        Dim coneccion As New SqlConnection(StrCon)
        ' Open runs before the Try, so a connection failure is not caught here and reaches the
        ' Load handler.
        coneccion.Open()
        Dim consulta As String
        consulta = "SELECT nompag,codpag FROM VenCondicionPago " & _
                   "ORDER BY codpag"
        Try
            Dim cmd As New SqlDataAdapter(consulta, coneccion)
            Dim dt As New DataTable("CondicionPago")
            ' On a query error the connection is closed and the message is shown, leaving the
            ' payment-terms combo unbound.
            cmd.Fill(dt)
            With CmbCodPag
                .DataSource = dt
                .DisplayMember = "nompag"
                .ValueMember = "codpag"
            End With
            coneccion.Close()
        Catch ex As Exception
            coneccion.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "DOCUMENTOS"
    Private Sub cargarDocumentos()
        ' carga en combo los tipos de documentos
        Dim coneccion As New SqlConnection(StrCon)
        coneccion.Open()
        ' entro stays False until both document combos are bound, so Carga_tipo_doc makes no
        ' changes while binding is in progress or after a failed load.
        entro = False

        Dim consulta As String

        ' codsii ( codigos asignados por el SII para los distintos tipos de documentos)
        consulta = " SELECT nomdoc,coddoc,grudoc,codsii FROM venDocumentos " & _
                   "WHERE (codsii BETWEEN 30 AND 39)"
        ' Documents come ordered by their SII code, limited by the WHERE clause to codes 30
        ' through 39.
        consulta += " ORDER BY codsii"

        Try
            Dim cmd As New SqlDataAdapter(consulta, coneccion)
            Dim dt As New DataTable("nomdoc")
            cmd.Fill(dt)

            With Cmb_TipoDocto
                .DataSource = dt
                .DisplayMember = "nomdoc"
                .ValueMember = "coddoc"
            End With
            ' Clears the automatic first-row selection so that no document is chosen until the
            ' default is applied in Load.
            Cmb_TipoDocto.SelectedIndex = -1

            With Cmb_TipoDoctoGrupo
                .DataSource = dt
                .DisplayMember = "grudoc"
                .ValueMember = "grudoc"
            End With
            Cmb_TipoDoctoGrupo.SelectedIndex = -1
            entro = True
            coneccion.Close()
        Catch ex As Exception
            coneccion.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Carga_tipo_doc()
        'parametros necesarios para facturar
        If entro Then
            ' Runs only after cargarDocumentos has succeeded and a document is selected; otherwise
            ' the shared document fields keep their previous values.
            If Cmb_TipoDocto.SelectedIndex > -1 Then   'recuperar la elleccion actual
                codigodoc = Cmb_TipoDocto.SelectedValue
                Cmb_TipoDoctoGrupo.SelectedIndex = Cmb_TipoDocto.SelectedIndex
                ' Grupo and coddoc are both set before Documentos.Leer() is called; when Leer
                ' returns False nothing below changes.
                Documentos.Grupo = Cmb_TipoDoctoGrupo.SelectedValue 'decia Normal
                Documentos.coddoc = Cmb_TipoDocto.SelectedValue

                If Documentos.Leer() Then
                    CmbMotivo.Visible = (Documentos.CodSII = "61" Or Documentos.CodSII = "56") Or (Documentos.CodSII = "61") Or (Documentos.CodSII = "60") Or (Documentos.CodSII = "104") Or (Documentos.CodSII = "50") Or (Documentos.CodSII = "52") Or (Documentos.CodSII = "106")
                    Label23.Visible = CmbMotivo.Visible

                    Select Case Documentos.CodSII
                        ' Codes 33, 34, 39, 46, 52, 56 and 61 give tipo_doc 1, and every other
                        ' code gives 2; for example, 33 gives 1 and 50 gives 2.
                        Case 33, 34, 39, 46, 52, 56, 61
                            tipo_doc = 1
                        Case Else
                            tipo_doc = 2
                    End Select

                    ' The motive list is rebuilt on every call, so switching document types never
                    ' leaves old items behind.
                    CmbMotivo.Items.Clear()
                    If Documentos.CodSII = 50 Or Documentos.CodSII = 52 Then
                        Label23.Text = "T.Traslado"
                        Label23.Visible = True
                        CmbMotivo.Visible = True

                        CmbMotivo.Items.Add("Operación Constituye Venta".ToUpper())
                        CmbMotivo.Items.Add("Ventas por Efectuar (No Venta)".ToUpper())
                        CmbMotivo.Items.Add("Consignaciones (No Venta)".ToUpper())
                        CmbMotivo.Items.Add("Entrega Gratuita (No Venta)".ToUpper())
                        CmbMotivo.Items.Add("Traslados Internos (No Venta)".ToUpper())
                        CmbMotivo.Items.Add("Otros Traslados (No Venta)".ToUpper())
                        CmbMotivo.Items.Add("Guía de Devolución (No Venta)".ToUpper())
                        CmbMotivo.Items.Add("Traslado Para Exportación (No Venta)".ToUpper())
                        CmbMotivo.Items.Add("Venta Para Exportación (No Venta)".ToUpper())
                        ' For codes 50 and 52 the label becomes a transfer-type caption, and the
                        ' first of the nine upper-cased transfer reasons is preselected.
                        CmbMotivo.SelectedIndex = 0
                    Else
                        Label23.Visible = False
                        CmbMotivo.Visible = False
                        ' Other documents hide the combo and clear its selection, so no motive is
                        ' kept.
                        CmbMotivo.SelectedIndex = -1
                    End If
                    codigodoc = Documentos.coddoc
                    grupodoc = Documentos.Grupo

                    ' Line limit and detail-text length for the chosen document, kept in form
                    ' fields for the later detail entry.
                    lineas_det = Documentos.lineas_detalle
                    largo_glosa_detalle = Documentos.largo_glosadet

                    codigosii = Documentos.CodSII

                    ' The VAT rate of the sales parameters, or 0 unless the document's afecto flag
                    ' is "T".
                    poriva = IIf(Documentos.afecto = "T", ParametrosVentas.moniva, 0)

                    ' The counter starts at "0 de" plus the document's line limit; for a limit of
                    ' 30 it shows "0 de 30".
                    LblInfo.Text = "0 de " & lineas_det
                    LabelItem_Info.Text = "Seleccione Articulos"

                End If
            End If
        End If
    End Sub
#End Region

#Region "MONEDAS"

    Private Sub CargaComboMoneda()
        Dim coneccion As New SqlConnection(StrCon)
        ' As with the other loaders, a failed Open is outside the Try and is not logged.
        coneccion.Open()
        Dim consulta As String
        consulta = "SELECT nommon,codmon FROM conMonedas " & _
                   "ORDER BY codmon "
        Try
            Dim cmd As New SqlDataAdapter(consulta, coneccion)
            Dim dt As New DataTable("Monedas")
            cmd.Fill(dt)
            With CmbCodmon
                .DataSource = dt
                .DisplayMember = "nommon"
                .ValueMember = "codmon"
            End With
            coneccion.Close()
        Catch ex As Exception
            coneccion.Close()
            ' Errors are sent to the log at dirdellog together with the form name and stack trace,
            ' instead of a plain message box.
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "al cargar combo" & ex.Source),
                Name & " " & ex.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta")
        End Try

    End Sub
#End Region

#Region "LISTA DE PRECIO"
    Private Sub CargaListaPrecio()
        Dim coneccion As New SqlConnection(StrCon)
        coneccion.Open()
        Dim consulta As String
        ' Price lists come from the range-based list header table, ordered by code.
        consulta = "SELECT nomlis,codlis FROM  VenListaEncabezadoRango " & _
                   "ORDER BY codlis"
        Try
            Dim cmd As New SqlDataAdapter(consulta, coneccion)
            Dim dt As New DataTable("ListaEncabezado")
            cmd.Fill(dt)
            With CmbCodlis
                .DataSource = dt
                .DisplayMember = "nomlis"
                .ValueMember = "codlis"
            End With
            coneccion.Close()
        Catch ex As Exception
            coneccion.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

    Private Sub CargaAnalisis()
        ' Only analysis entries with tipoAnalisis 1 are offered.
        Dim consulta As String = " SELECT    codigoAnalisis, descripcion "
        consulta += " FROM conAnalisis WHERE tipoAnalisis = 1"
        Try
            ' The Using block opens the connection inside the Try and disposes it even when Fill
            ' fails, so no explicit Close is needed.
            Using coneccion As New SqlConnection(StrCon)
                coneccion.Open()
                Dim cmd As New SqlDataAdapter(consulta, coneccion)
                Dim dt As New DataTable("Analisis")
                cmd.Fill(dt)
                With CmbCodAna
                    .DataSource = dt
                    .DisplayMember = "descripcion"
                    .ValueMember = "codigoAnalisis"
                End With
            End Using
        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "al cargar combo" & ex.Source),
                Name & " " & ex.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta")
        End Try
    End Sub

    Private Sub CargaVendedor()
        Dim coneccion As New SqlConnection(StrCon)
        coneccion.Open()
        Dim consulta As String

        consulta = "SELECT codven,nomven FROM venVendedores " & _
                   "ORDER BY nomven"
        Try
            Dim cmd As New SqlDataAdapter(consulta, coneccion)
            Dim dt As New DataTable("Vendedores")
            cmd.Fill(dt)
            With CmbCodven
                .DataSource = dt
                .DisplayMember = "nomven"
                .ValueMember = "codven"
            End With
            coneccion.Close()
        Catch ex As Exception
            coneccion.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#Region "LOCALES"
    Private Sub CargaLocales()

        Dim coneccion As New SqlConnection(StrCon)
        coneccion.Open()
        Dim consulta As String

        consulta = "SELECT codsuc,nomsuc FROM PriSucursales " & _
                   "ORDER BY nomsuc"
        Try
            Dim cmd As New SqlClient.SqlDataAdapter(consulta, coneccion)
            ' Fill into a DataSet creates one table, which is bound through Tables(0).
            Dim dt As New DataSet
            cmd.Fill(dt)
            With CmbCodSucursalEmpresa
                .DataSource = dt.Tables(0)
                .DisplayMember = "nomsuc"
                .ValueMember = "codsuc" 'cOD LOCAL
            End With
            coneccion.Close()
        Catch ex As Exception
            coneccion.Close()
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "al cargar combo" & ex.Source), _
              Name & " " & ex.StackTrace, True, MessageBoxIcon.Exclamation, "Alerta")
        End Try
    End Sub


#End Region

End Class
