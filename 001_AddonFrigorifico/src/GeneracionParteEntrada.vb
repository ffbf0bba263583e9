' Builds a stock entry document for a chosen warehouse from the rows of the detail grid. On load
' it creates the header, detail, parameter and article objects on MdlVariables.StrCon and fills
' the warehouse combo. The save button asks for a folio in a modal numbering dialog, saves the
' header, then saves one detail line per grid row with a positive quantity. Values such as folio,
' bodori, boddes and codigobus pass through MdlVariables. Only after success does the form hand
' the folio to its owning FrmMovimiento and close.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Controls
Imports System.Windows.Forms
Imports CisEncabezado
Imports CisDetalle
Imports Cis_Articulo
Imports CifGlobal
Imports System.Data
Imports System.Data.SqlClient
Public Class GeneracionParteEntrada
    Dim unEncabezado As ClsEncabezadoInv
    Dim undetalle As ClsDetalleInv
    Dim losparam As ParametrosInv
    Dim unArticulo As Articulos
    ''' <summary>
    ''' Kept across calls: any saved line sets it True, and a failed header or line forces it False.
    ''' If the header saves but no line is saved, it keeps its previous value.
    ''' </summary>
    Dim grabacion As Boolean
    ''' <summary>
    ''' Set by the caller before the form is shown, and written into the header as a string.
    ''' </summary>
    Public rutcte As Integer

    Private Sub GeneracionParteEntrada_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        unEncabezado = New ClsEncabezadoInv(MdlVariables.StrCon)
        undetalle = New ClsDetalleInv(MdlVariables.StrCon)
        losparam = New ParametrosInv(MdlVariables.StrCon)
        unArticulo = New Articulos(MdlVariables.StrCon)
        losparam.Leer()

        CargaComboBodegas()
        ' Selects the first warehouse so that Grabar has a SelectedValue. With an empty table the
        ' combo stays unselected.
        If CmbCodbod.Items.Count > 0 Then CmbCodbod.SelectedIndex = 0


    End Sub
    Private Sub CargaComboBodegas()
        Dim da As SqlDataAdapter
        Dim ds As DataTable
        Dim cn As New SqlConnection(MdlVariables.StrCon)
        Dim SQLC As String
        cn.Open()
        SQLC = "SELECT * FROM InvBodega ORDER BY codbod"

        Try
            da = New SqlDataAdapter(SQLC, cn)
            ds = New DataTable("Bodega")
            da.Fill(ds)
            With CmbCodbod
                ' The combo shows nombod, and its SelectedValue yields codbod, which becomes the
                ' warehouse of the header and of every line.
                .DataSource = ds
                .DisplayMember = "nombod"
                .ValueMember = "codbod"
            End With
            cn.Close()
        Catch ex As Exception
            cn.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub Grabar()

        MdlVariables.codigodoc = 1
        FrmNumeroCorrelativo.Text = "Entrada a Bodega"
        FrmNumeroCorrelativo.Button2.Focus()
        ' Modal call. An empty folio afterwards means no number was chosen, and nothing is saved.
        FrmNumeroCorrelativo.ShowDialog()
        If MdlVariables.folio = "" Then Exit Sub
        Dim inserta1 As Boolean = True


        MdlVariables.codigodoc = 1
        unEncabezado.numinv = MdlVariables.folio
        inserta1 = True
        ' Both warehouses are passed to unEncabezado.Grabar. boddes is taken from the header's
        ' current value, not from the form.
        MdlVariables.bodori = CmbCodbod.SelectedValue
        MdlVariables.boddes = unEncabezado.boddes
        unEncabezado.tipref1 = 0
        unEncabezado.docref1 = 0
        unEncabezado.tipref2 = 0
        unEncabezado.docref2 = 0
        ' Dates are stored as today's short date string, and the due date equals the document
        ' date. All totals below stay zero.
        unEncabezado.fecdoc = Now.Date.ToShortDateString()
        unEncabezado.rutcte = CStr(rutcte)
        unEncabezado.fecven = Now.Date.ToShortDateString()
        unEncabezado.monpar = 0
        unEncabezado.codmon = 0
        unEncabezado.codpag = 0
        unEncabezado.codsuc = 0
        unEncabezado.conpro = 0
        unEncabezado.codcon = 0
        unEncabezado.codbod = CmbCodbod.SelectedValue
        unEncabezado.glosa = "INGRESO MOVIMIENTO ANIMAL"
        unEncabezado.coment = ""
        unEncabezado.estado = 0
        unEncabezado.subtotal = 0
        unEncabezado.descuentos = 0
        unEncabezado.iva = 0
        unEncabezado.neto = 0
        unEncabezado.total = 0
        unEncabezado.subtotaladi = 0
        unEncabezado.descuentosadi = 0
        unEncabezado.ivaadi = 0
        unEncabezado.netoadi = 0
        unEncabezado.totaladi = 0
        unEncabezado.cantidad_total = 0
        '**********************************************************************************

        If unEncabezado.Grabar(MdlVariables.bodori, MdlVariables.boddes) Then
            If Not inserta1 Then
                undetalle.numinv = unEncabezado.numinv
                undetalle.codbod = CmbCodbod.SelectedValue
                undetalle.boddes = 0
                undetalle.tipo_anu = 2
            End If
            Dim fallo As Boolean = False
            For Each dgRow As DataGridViewRow In DgvDetalle.Rows
                undetalle.numinv = unEncabezado.numinv
                undetalle.fecent = Now.ToShortDateString()
                undetalle.codbod = unEncabezado.codbod
                undetalle.fecdoc = unEncabezado.fecdoc
                undetalle.glolin = " "
                undetalle.unialt = "0"
                undetalle.boddes = "0"
                undetalle.costo = "0"

                Try
                    ' Cell 3 holds the search code, cell 5 the quantity and cell 6 the price. Rows
                    ' whose code is DBNull are skipped without error.
                    If Not IsDBNull(dgRow.Cells(3).Value) Then
                        ' Only rows with quantity above zero are saved. A non-numeric value
                        ' throws, the message is shown, the loop goes on with the next row and
                        ' the document is reported as not saved.
                        Dim canrea As Double = Convert.ToDouble(dgRow.Cells(5).Value)
                        If (canrea > 0) Then
                            undetalle.codbus = dgRow.Cells(3).Value.ToString
                            MdlVariables.codigobus = undetalle.codbus
                            ' codigobus is assigned just before LeerBus is called. If the lookup
                            ' fails, the line is still saved with "X" placeholders and unit 1.
                            If unArticulo.LeerBus() Then
                                undetalle.codfam = unArticulo.codfam
                                undetalle.codsub = unArticulo.codsub
                                undetalle.codart = unArticulo.codart
                                undetalle.nomart = unArticulo.nomart
                                undetalle.coduni = unArticulo.coduni
                            Else
                                undetalle.codfam = "X"
                                undetalle.codsub = "X"
                                undetalle.codart = "X"
                                undetalle.nomart = "X"
                                undetalle.coduni = 1
                            End If

                            undetalle.numlin = dgRow.Index + 1
                            ' Commas become dots, so "12,5" is stored as "12.5". The same quantity
                            ' fills salcan, and pretot receives the same cell 6 value as preuni.
                            undetalle.cantidad = dgRow.Cells(5).Value.ToString.Replace(",", ".")
                            undetalle.salcan = dgRow.Cells(5).Value.ToString.Replace(",", ".")
                            undetalle.docref = 0
                            undetalle.preuni = dgRow.Cells(6).Value.ToString.Replace(",", ".")
                            undetalle.pretot = dgRow.Cells(6).Value.ToString.Replace(",", ".")
                            undetalle.numlinorden = 0
                            undetalle.canalt = 0
                            ' A line that fails marks the whole document as not saved, whatever
                            ' the lines after it do.
                            If undetalle.Grabar_Detalle = True Then
                                grabacion = True
                            Else
                                fallo = True
                            End If
                        End If


                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                    fallo = True
                End Try
            Next
            ' A failure in any row overrides successes in earlier or later rows.
            If fallo Then grabacion = False
        Else
            grabacion = False
        End If


        If grabacion = True Then
            CmbCodbod.Enabled = False
            MsgBox("Documento Grabado", vbInformation)
            ' The owner must be a FrmMovimiento, or the cast throws. The folio shown in the dialog
            ' is what the owner receives.
            CType(Me.Owner, FrmMovimiento).GrabarParteEntrada(MdlVariables.folio)
            Me.Close()
        Else
            MsgBox("Problemas al Grabar Documento", vbInformation)
        End If
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' Grid conversion errors are shown as error text on the offending cell instead of escaping the
    ''' handler.
    ''' </summary>
    Private Sub EventoDataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DgvDetalle.DataError
        Dim dgd As DataGridView
        dgd = CType(sender, DataGridView)
        dgd.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "Dataerror - " + e.Exception.Message
    End Sub
End Class
