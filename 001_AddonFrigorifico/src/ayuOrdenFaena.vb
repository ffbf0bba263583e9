' Shows a lookup list of addFrigOrdenFaenamiento rows, newest order number first, optionally
' narrowed to one numeroOrden typed in TxbNumeroOrden. Picking a row with Enter or a double-click
' leaves its numeroOrden in retornointeger and closes the form. The menu items open FrmOrdenFaena
' to add or edit an order, passing a Dictionary in the editor's Tag, or delete the current order
' through undetalle. Each editor's close re-runs FILTRAR, so the grid shows what was saved.
' FILTRAR binds the table before FormatGrid runs, because FormatGrid addresses the bound columns
' by name.
Imports DevComponents.DotNetBar
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Data
Imports Microsoft.VisualBasic
Imports CifraSol

Public Class ayuOrdenFaena

    Dim colum As String
    ''' <summary>
    ''' Reused for every FrmOrdenFaena Tag: Editar and Nuevo build a fresh one for each new editor,
    ''' and during Editar's search it briefly holds each open editor's Tag.
    ''' </summary>
    Dim datos As New Dictionary(Of String, String)
    Dim tipo As Integer
    Dim periodo As String
    Dim mes As String

    ''' <summary>
    ''' Created in Load from StrCon; Eliminar sets its NumeroOrden, ID, Linea, NumeroFaena and
    ''' CodigoInterno before each update call.
    ''' </summary>
    Public undetalle As ClsDetalleMovAnimal

    Private Sub ayu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must exist before any menu action; FILTRAR then fills and formats the grid before the
        ' user can act.
        undetalle = New ClsDetalleMovAnimal(StrCon)

        FILTRAR()

        dgvAyuda.Focus()

        'Fijar Tamaño
        Me.MinimumSize = Me.Size
        Me.MaximumSize = Me.Size

    End Sub

    ''' <summary>
    ''' Runs after each bind in FILTRAR and looks columns up by their names in
    ''' addFrigOrdenFaenamiento, so a missing column throws, and the catch logs it and closes the
    ''' form.
    ''' </summary>
    Private Sub FormatGrid()

        Try
            With dgvAyuda
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = False
                .AllowUserToResizeRows = False
                .AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.Beige
                .BackColor = System.Drawing.Color.White
                .BackgroundColor = System.Drawing.Color.White
                .BorderStyle = BorderStyle.FixedSingle
                .DisplayedRowCount(True)
                .Font = New Font("Tahoma", 8)
                .MultiSelect = False
                .ReadOnly = True
                .RowHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .ShowEditingIcon = False
                .MultiSelect = True
            End With

            'ocultar toda las columnas
            Dim column As DataGridViewColumn
            ' Every column starts hidden, so only the four set Visible below show: numeroOrden,
            ' fechaOrden, loging and feching; logmod and fechmod are formatted but stay hidden.
            For Each column In dgvAyuda.Columns
                column.Visible = False
            Next

            'Formato Columnas

            With dgvAyuda.Columns("numeroOrden")
                .Width = 110
                .HeaderText = "N° Orden"
                .Visible = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DisplayIndex = 0
            End With

            With dgvAyuda.Columns("fechaOrden")
                .Width = 300
                .HeaderText = "Fecha Orden"
                .Visible = True
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DisplayIndex = 1
            End With

            With dgvAyuda.Columns("loging")
                .Width = 110
                .HeaderText = "Creador"
                .Visible = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DisplayIndex = 2
            End With

            With dgvAyuda.Columns("feching")
                .Width = 110
                .HeaderText = "Fecha Creación"
                .Visible = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DisplayIndex = 3
            End With

            With dgvAyuda.Columns("logmod")
                .Width = 300
                .HeaderText = "Modificador"
                .Visible = False
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DisplayIndex = 4
            End With

            With dgvAyuda.Columns("fechmod")
                .Width = 300
                .HeaderText = "Fecha Modificación"
                .Visible = False
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DisplayIndex = 5
            End With

        Catch ex As Exception
            ' A formatting failure clears the status text, logs the message and stack trace, and
            ' closes the lookup.
            LblInfo.Text = ""
            Bar1.Refresh()
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Problemas Formato Columnas " & ex.Message), ex.StackTrace, True, MessageBoxIcon.Exclamation, "Error")
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Enter picks the current row. A printable key or Backspace typed while the numeroOrden column
    ''' is current goes to TxbNumeroOrden, so the user can type a filter without leaving the grid.
    ''' </summary>
    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress

        Dim row As DataGridViewRow
        Dim colactual As String

        ' An empty result leaves no current cell, so there is nothing to pick or redirect.
        If IsNothing(dgvAyuda.CurrentCell) Then Exit Sub
        row = dgvAyuda.CurrentRow
        colactual = dgvAyuda.CurrentCell.OwningColumn.Name
        colum = colactual

        Select Case e.KeyChar
            Case Chr(Keys.Enter)
                ' The number comes from the numeroOrden cell of the current row, whichever column
                ' is current.
                retornointeger = dgvAyuda.CurrentRow.Cells("numeroOrden").Value

                Me.Close()
            ' Space through tilde is printable ASCII 32 to 126.
            Case " "c To "~"c, Chr(Keys.Back)

                ' Only the numeroOrden column maps to a filter box; in any other column txcontrol
                ' stays Nothing and the grid handles the key as usual.
                Dim txcontrol As DevComponents.DotNetBar.Controls.TextBoxX = Nothing

                Select Case colactual
                    Case "numeroOrden"
                        txcontrol = TxbNumeroOrden
                End Select

                If Not IsNothing(txcontrol) Then
                    txcontrol.Tag = 1
                    txcontrol.Focus()
                    ' Backspace (character 8) trims the last character directly, e.g. "123"
                    ' becomes "12"; any other character is replayed with SendKeys into the box
                    ' that just took focus.
                    If Keys.Back = AscW(e.KeyChar) Then
                        If Len(txcontrol.Text) > 0 Then
                            txcontrol.Text = Mid(txcontrol.Text, 1, Len(txcontrol.Text) - 1)
                        End If
                    Else
                        SendKeys.Send(e.KeyChar)
                    End If
                    ' Marks the key handled so the grid does not also act on it.
                    e.Handled = True
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Clears the grid, queries the table with the optional number filter, rebinds and formats the
    ''' grid, and reports the row count in LblInfo. On failure the grid stays empty and the error is
    ''' logged.
    ''' </summary>
    Sub FILTRAR()

        Try

            LblInfo.Text = "Cargando..."
            Bar1.Refresh()

            dgvAyuda.DataSource = Nothing

            Dim StrSQL As String = ""
            Dim ds As New DataSet
            Dim Conexion As New SqlConnection(StrCon)
            Dim Ordencodigo As String

            ' The adapter starts with empty command text; the parameter is added to that same
            ' SelectCommand and the SQL text is set just before Fill.
            Dim DAdapter As New SqlDataAdapter(StrSQL, Conexion)
            Conexion.Open()

            ' Non-numeric text filters on 0, e.g. "abc" makes the query look for numeroOrden = 0.
            If IsNumeric(TxbNumeroOrden.Text) Then
                Ordencodigo = TxbNumeroOrden.Text
            Else
                Ordencodigo = 0
            End If

            StrSQL = "  SELECT * FROM addFrigOrdenFaenamiento "
            ' 1=1 lets the optional condition below always begin with AND.
            StrSQL &= " WHERE 1=1"

            If Not TxbNumeroOrden.Text.Trim = "" Then
                StrSQL &= " AND numeroOrden = @numeroOrden "
                ' The number goes in as a parameter, not into the SQL text; blank or all-space
                ' text adds no condition and lists every order.
                DAdapter.SelectCommand.Parameters.AddWithValue("@numeroOrden", Ordencodigo)
            End If

            StrSQL &= "ORDER BY numeroOrden DESC "

            DAdapter.SelectCommand.CommandText = StrSQL
            DAdapter.Fill(ds, "Tabla")
            Conexion.Close()

            dgvAyuda.DataSource = ds.Tables(0)
            FormatGrid()
            '------si hay un resultado, lo selecciona-------------------
            If Not dgvAyuda.RowCount < 1 Then
                If TxbNumeroOrden.Focused Then
                    dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(0)
                    dgvAyuda.Rows(0).Selected = True
                End If
                dgvAyuda.Focus()
            End If
            '-------------------------------------------------------

            LblInfo.Text = "Resultados (" & dgvAyuda.RowCount.ToString & ")"
            Bar1.Refresh()

        Catch ex As Exception
            LblInfo.Text = ""
            Bar1.Refresh()
            ' The grid stays empty here because its DataSource was cleared before the query.
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Problemas al Obtener Datos " & ex.Message), ex.StackTrace, True, MessageBoxIcon.Exclamation, "Error")
        End Try

    End Sub

    Private Sub dgvAyuda_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        ' Header cells report index -1, so double-clicks on headers are ignored; a data cell
        ' returns the row's numeroOrden as Enter does.
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            If Not IsNothing(dgvAyuda.CurrentCell.Value) Then
                retornointeger = dgvAyuda.CurrentRow.Cells("numeroOrden").Value
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the order editor for the current row, or brings forward one already open for the same
    ''' order.
    ''' </summary>
    Private Sub Editar()
        Try
            'obtebnemos la informacion de la columna seleciconada
            If IsNothing(dgvAyuda.CurrentRow) OrElse IsNothing(dgvAyuda.CurrentRow.Cells("numeroOrden").Value) Then
                Exit Sub
            End If
            Dim row As DataGridViewRow = dgvAyuda.CurrentRow
            Dim fila As Integer = row.Index
            Dim columna As Integer = dgvAyuda.CurrentCell.ColumnIndex

            'verificamos si la flag es verdadera
            Dim flag As Boolean = True
            If Application.OpenForms.OfType(Of FrmOrdenFaena).Any Then
                For Each k As FrmOrdenFaena In Application.OpenForms.OfType(Of FrmOrdenFaena)()
                    ' Each open FrmOrdenFaena must carry a Dictionary(Of String, String) with an
                    ' "Id" key in its Tag.
                    datos = k.Tag

                    ' The match compares the numbers as text, e.g. "15" against "15"; an editor
                    ' already open for the order is restored if minimized and brought forward, and
                    ' no second editor opens.
                    If datos.Item("Id") = row.Cells("numeroOrden").Value.ToString Then

                        If k.WindowState = FormWindowState.Minimized Then
                            k.WindowState = FormWindowState.Normal
                        End If
                        k.Activate()
                        flag = False
                        Return
                    End If
                Next
            End If

            If flag Then


                datos = New Dictionary(Of String, String)

                ' The Boolean flags go into the String dictionary as the text "False" and "True".
                datos.Item("Nuevo") = False
                datos.Item("Edicion") = True
                datos.Item("Id") = row.Cells("numeroOrden").Value.ToString
                datos.Item("Descripcion") = ""

                Dim frm As New FrmOrdenFaena

                frm.Tag = datos
                ' With no owner, the order editor does not close or minimize together with this
                ' lookup.
                frm.Owner = Nothing
                ' Closing the editor reloads this list through Editor_FormClosed.
                AddHandler frm.FormClosed, AddressOf Editor_FormClosed
                frm.Show()


            End If

        Catch ex As Exception
            Log(dirdellog, String.Format("ERROR– ‘{0}’", "Error Al Abrir Ficha " & ex.Message), ex.StackTrace, True, MessageBoxIcon.Information, "Cuadro de Mensaje")
        End Try

    End Sub


    ''' <summary>Opens the order editor for a new order.</summary>
    Private Sub Nuevo()
        ' Same Tag shape as Editar with the flags reversed and a blank Id; this one sets no
        ' Descripcion key.
        datos = New Dictionary(Of String, String)
        datos.Item("Nuevo") = True
        datos.Item("Edicion") = False
        datos.Item("Id") = ""
        Dim frm As New FrmOrdenFaena
        frm.Tag = datos
        AddHandler frm.FormClosed, AddressOf Editor_FormClosed
        frm.Show()
    End Sub

    ''' <summary>Frees the current row's order's animals and deletes the order once the user confirms.</summary>
    Private Sub Eliminar()
        If IsNothing(dgvAyuda.CurrentRow) Then Exit Sub
        ' Nothing changes unless the user answers Yes.
        If Pregunta_Msgbox("¿Esta Seguro?", "Confirmación") = vbYes Then
            undetalle.NumeroOrden = dgvAyuda.CurrentRow.Cells("numeroOrden").Value
            ' The order's animals go back to order 0 with no code before the order row is deleted.
            For Each fila As DataRow In Tabla("SELECT idcorrelativo, linea FROM addFrigMovAnimalDetalle WHERE numeroFaena = @p0", undetalle.NumeroOrden).Rows
                undetalle.ID = fila("idcorrelativo")
                undetalle.Linea = fila("linea")
                undetalle.NumeroFaena = 0
                undetalle.CodigoInterno = ""
                ' If any update fails, the loop stops, and the order is neither deleted nor the
                ' list reloaded; rows already processed keep order 0.
                If Not undetalle.ActualizarOrdenFaena Then Exit Sub
            Next
            ' Reached only after every detail row of the order was moved; the order is then
            ' deleted and FILTRAR reloads the list.
            undetalle.EliminarOrdenFaena()
            FILTRAR()
        End If
    End Sub

    ''' <summary>An order editor closed: the list shows what it saved.</summary>
    Private Sub Editor_FormClosed(sender As Object, e As FormClosedEventArgs)
        ' Editors have no owner and can close after this lookup has closed, so the IsDisposed
        ' check keeps FILTRAR away from disposed controls.
        If Not IsDisposed Then FILTRAR()
    End Sub

    Private Sub NuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoToolStripMenuItem.Click
        Nuevo()
    End Sub

    Private Sub EditarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarToolStripMenuItem.Click
        Editar()
    End Sub

    Private Sub EliminarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem.Click
        Eliminar()
    End Sub

    Private Sub TxbNumeroOrden_ButtonCustomClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxbNumeroOrden.ButtonCustomClick

        ' The custom button empties the filter, so the reload lists every order.
        TxbNumeroOrden.Clear()
        FILTRAR()
    End Sub

    Private Sub TxbNumeroOrden_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxbNumeroOrden.KeyPress
        ' Enter applies the number typed as the filter.
        If e.KeyChar = Chr(Keys.Enter) Then
            ' Runs with the box still focused, so FILTRAR selects the first result and moves focus
            ' to the grid.
            FILTRAR()
            e.Handled = True
        End If
    End Sub
End Class
