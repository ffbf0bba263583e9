' Edits the stored addFrigPrediosFerias rows of one kind in an unbound grid; the kind comes from
' the form's Tag, where 1 is Predios and any other nonzero value is Ferias. On load, the commune
' and region combo columns are filled first, then Genera_Grid reads the rows and keeps each row's
' stored line in its Tag. Each edit re-runs ExisteCodigo and raises cambios, and each removal
' appends the row's line to borradas. GuardarGrilla rejects duplicates, upserts every row by kind
' and line, then deletes the removed lines. Reload and close both check cambios first, so pending
' edits are offered for saving before the grid is rebuilt or the form closes.
Imports System.Data.SqlClient
Public Class FrmPrediosFerias
    Private colum As String
    Private datos As New Dictionary(Of String, String)
    ''' <summary>
    ''' Kind of record, copied from the form's Tag on load; it goes into every query and into the
    ''' line numbering, which runs separately per kind.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Concept type filter used only by FILTRAR; when it is Nothing, the filter uses an empty
    ''' string instead.
    ''' </summary>
    Public tipoconcepto As String
    ''' <summary>
    ''' Raised by cell edits and removals, cleared by a successful save or reload; BtnNuevo and
    ''' FormClosing test it before discarding the grid.
    ''' </summary>
    Private cambios As Boolean
    ''' <summary>
    ''' False while Genera_Grid fills the grid, so the commune-to-region sync in CellValueChanged
    ''' does not run for loaded values; it stays False if the load fails.
    ''' </summary>
    Private gridok As Boolean
    ' Stored lines of the rows removed from the grid, deleted on the next save.
    Private borradas As String = "0"
    ''' <summary>
    ''' The order matters: the combo columns need their data sources before Genera_Grid puts commune
    ''' ids into their cells.
    ''' </summary>
    Private Sub FrmPrediosFerias_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CargaCombos()
        ' The city column offers the same suggestions as FrmMovimiento's city text box.
        Me.ColumnCiudad.AutoCompleteCustomSource = FrmMovimiento.TxtCiudad.AutoCompleteCustomSource
        Me.ColumnCiudad.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        tipo = Me.Tag
        ' With Tag 0, the grid is neither set up nor loaded.
        If tipo = 0 Then Exit Sub
        If tipo = 1 Then
            Me.Text = "Predios"
        Else
            Me.Text = "Ferias"
        End If
        With Me.dgvAyuda
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeRows = False
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .BackColor = Color.White
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.FixedSingle
            .DisplayedRowCount(True)
            .Font = New Font("Tahoma", 8)
            .MultiSelect = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ShowEditingIcon = False
            ' This later assignment wins, so multiple selection ends up on.
            .MultiSelect = True
        End With
        Genera_Grid()

    End Sub
    Private Function CargaCombos() As Boolean


        Try
            Dim sqlConn1 As New SqlClient.SqlConnection(StrCon)
            sqlConn1.Open()
            Dim ssql As String

            ' The extra first row gives id 0 the label (NO DEFINIDA); that is the value a blank
            ' commune cell is saved as.
            ssql = "  SELECT 0  idComuna , '(NO DEFINIDA)' AS comuna,'NO DEFINIDA' as region ,0 as idregion"
            ssql = ssql & " UNION ALL"
            ssql = ssql & " SELECT     priComuna.idComuna,UPPER(priComuna.descripcion) + ' (' + CONVERT(varchar,idComuna) + ') '  AS comuna, priRegion.descripcion AS region, priComuna.idRegion"
            ssql = ssql & " FROM         priRegion INNER JOIN"
            ssql = ssql & " priComuna ON priRegion.idRegion = priComuna.idRegion"
            ssql = ssql & " ORDER BY comuna"

            Dim da As New SqlClient.SqlDataAdapter(ssql, sqlConn1)
            Dim ds As New DataSet


            da.Fill(ds)
            With Me.ColumnComuna
                .DataSource = ds.Tables(0)
                .DisplayMember = "comuna"
                .ValueMember = "IdComuna"
            End With
            With Me.ColumnRegion
                ' The region column gets its own copy of the table but also uses IdComuna as its
                ' value. A cell holding a commune id therefore displays that commune's region,
                ' which is why the commune id is written into the region cell.
                .DataSource = ds.Tables(0).Copy
                .DisplayMember = "region"
                .ValueMember = "IdComuna"
            End With


            sqlConn1.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try
    End Function
    ''' <summary>
    ''' Hides every column, then shows only the code and description of the bound concept table, in
    ''' that order.
    ''' </summary>
    Private Sub FormatGrid()
        Dim i As DataGridViewColumn
        For Each i In Me.dgvAyuda.Columns
            i.Visible = False
        Next
        With Me.dgvAyuda.Columns("idConcepto")
            .Width = 100
            .HeaderText = "Código"
            .Visible = True
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DisplayIndex = 0
        End With
        With Me.dgvAyuda.Columns("descripcion")
            .Width = 300
            .HeaderText = "Descripción"
            .Visible = True
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DisplayIndex = 1
        End With

    End Sub
    Private Sub dgvAyuda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvAyuda.KeyPress

    End Sub
    ''' <summary>
    ''' Rebinds the grid to remConceptos rows of the current concept type, filtered by the search
    ''' boxes, and moves focus to the first result.
    ''' </summary>
    Sub FILTRAR()
        Try

            Me.LblInfo.Text = "Cargando..."
            Me.Bar1.Refresh()
            Me.dgvAyuda.DataSource = Nothing
            Dim ssql As String = ""
            Dim ds As New DataSet
            Dim sqlConn1 As New SqlConnection(StrCon)
            ' The adapter starts with empty text; parameters are added as each clause is appended,
            ' and the full text is set only after all clauses are built.
            Dim da As New SqlDataAdapter(ssql, sqlConn1)
            sqlConn1.Open()
            ssql = " SELECT  idConcepto,descripcion FROM remConceptos"
            ssql = ssql & " WHERE tipoConcepto=@tipoConcepto"
            da.SelectCommand.Parameters.AddWithValue("@tipoConcepto", If(tipoconcepto, ""))
            ' The id filter applies only to a numeric entry; any other text is ignored rather than
            ' sent as a parameter.
            If IsNumeric(Me.TxtbusId.Text) = True Then
                ssql = ssql & " AND idConcepto=@idConcepto"
                da.SelectCommand.Parameters.AddWithValue("@idConcepto", Me.TxtbusId.Text)
            End If
            If Me.TxtbusDescripcion.Text <> "" Then
                ssql = ssql & " AND descripcion LIKE '%' + @descripcion + '%'"
                da.SelectCommand.Parameters.AddWithValue("@descripcion", Me.TxtbusDescripcion.Text)
            End If
            da.SelectCommand.CommandText = ssql
            da.Fill(ds, "Tabla")
            Me.dgvAyuda.DataSource = ds.Tables(0)

            FormatGrid()
            If Me.dgvAyuda.RowCount >= 1 Then
                ' The first search box that has focus picks the column of the first row that gets
                ' selected.
                Select Case True
                    Case Me.TxtbusId.Focused
                        Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(0)
                        Me.dgvAyuda.Rows(0).Selected = True
                    Case Me.TxtbusDescripcion.Focused
                        Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(1)
                        Me.dgvAyuda.Rows(0).Selected = True
                End Select
                Me.dgvAyuda.Focus()
            End If


            Me.LblInfo.Text = "Resultados (" & Me.dgvAyuda.RowCount.ToString & ")"
            Me.Bar1.Refresh()
        Catch ex As Exception
            Me.LblInfo.Text = ""
            Me.Bar1.Refresh()
            Log(dirdellog, String.Format("ERROR – ‘{0}’", "Problemas al Obtener Datos " & ex.Message), ex.StackTrace, True, MessageBoxIcon.Exclamation, "Error")

            ' A failed query is logged and the whole form closes.
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Clears both search boxes so FILTRAR returns every concept of the type.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TxtbusId.Text = Nothing
        Me.TxtbusDescripcion.Text = Nothing
        FILTRAR()
        Me.dgvAyuda.Focus()

    End Sub


    ''' <summary>
    ''' On Enter, runs the filter and selects the first row in the code column; marking the key
    ''' handled keeps the Enter from reaching the text box.
    ''' </summary>
    Private Sub busCodbus_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then

            FILTRAR()

            e.Handled = True

            If Me.dgvAyuda.RowCount < 1 Then Exit Sub
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(0)
            Me.dgvAyuda.Rows(0).Selected = True

        End If
    End Sub


    Private Sub busNomart_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then
            FILTRAR()
            If Me.dgvAyuda.RowCount < 1 Then Exit Sub
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(1)
            Me.dgvAyuda.Rows(0).Selected = True
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as the other search handlers, but selects the third column; the next handler selects
    ''' the fourth.
    ''' </summary>
    Private Sub busNomfam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then

            FILTRAR()

            If Me.dgvAyuda.RowCount < 1 Then Exit Sub
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(2)
            Me.dgvAyuda.Rows(0).Selected = True
            e.Handled = True
        End If
    End Sub
    Private Sub busNomsub_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) Then
            FILTRAR()
            If Me.dgvAyuda.RowCount < 1 Then Exit Sub
            Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(0).Cells(3)
            Me.dgvAyuda.Rows(0).Selected = True
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This button saves the grid; it does not delete anything itself.
    ''' </summary>
    Private Sub BtnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEliminar.Click
        GuardarGrilla()
    End Sub


    ''' <summary>
    ''' Each row loaded keeps its stored line in its Tag; a new row takes the line after the last
    ''' stored one, so a filtered or sorted grid leaves the other lines alone.
    ''' </summary>
    Private Function GuardarGrilla() As Boolean

        Try
            ' ExisteCodigo runs again on every row, and a duplicate blocks the whole save before
            ' anything is written.
            For Each row As DataGridViewRow In Me.dgvAyuda.Rows
                ' The placeholder new row is skipped here and in the write loop.
                If Not row.IsNewRow AndAlso ExisteCodigo(row) Then
                    Alerta_Msgbox("Compruebe Errores", "Alerta")
                    Return False
                End If
            Next
            Dim sqlConn As New SqlClient.SqlConnection(StrCon)
            sqlConn.Open()
            Dim ssql As String = ""

            Dim cmd As SqlClient.SqlCommand = sqlConn.CreateCommand
            cmd.Connection = sqlConn
            cmd.CommandText = "SELECT ISNULL(MAX(linea), 0) FROM addFrigPrediosFerias WHERE tipo=@tipo"
            cmd.Parameters.AddWithValue("@tipo", tipo)
            Dim linea As Long = cmd.ExecuteScalar
            For Each row As DataGridViewRow In Me.dgvAyuda.Rows

                If row.IsNewRow = True Then Continue For
                ' The assigned line stays in the Tag. If the save fails partway, a retry updates
                ' those same lines instead of numbering them again.
                If IsNothing(row.Tag) Then
                    linea += 1
                    row.Tag = linea
                End If

                ' The upsert is keyed on kind and line, not on code, so changing a code updates
                ' the existing record.
                ssql = "   IF NOT EXISTS (SELECT codigo FROM addFrigPrediosFerias WHERE tipo=@tipo AND linea=@linea)"
                ssql += "  BEGIN "
                ssql += "  INSERT INTO addFrigPrediosFerias"
                ssql += "  (tipo,linea,codigo,descripcion,comuna,ciudad,loging,logmod)"
                ssql += "   VALUES"
                ssql += "  (@tipo,@linea,@codigo,@descripcion,@comuna,@ciudad,@login,@login)"
                ssql += "  END"
                ssql += "  ELSE"
                ssql += "  BEGIN"
                ssql += "  UPDATE addFrigPrediosFerias"
                ssql += "  SET descripcion = @descripcion"
                ssql += "  ,codigo = @codigo"
                ssql += "  ,comuna = @comuna"
                ssql += "  ,ciudad = @ciudad"
                ssql += "  ,logmod= @login"
                ssql += "  ,fecmod=GETDATE()"
                ssql += " WHERE tipo=@tipo AND linea=@linea"
                ssql += "  END"

                cmd.CommandText = ssql
                ' Clearing is needed because the command still holds the @tipo of the MAX query,
                ' or the previous row's parameters.
                cmd.Parameters.Clear()

                cmd.Parameters.AddWithValue("@tipo", tipo)
                cmd.Parameters.AddWithValue("@linea", row.Tag)
                ' Empty code, description or city cells are written as database NULL.
                cmd.Parameters.AddWithValue("@codigo", If(row.Cells(0).Value, DBNull.Value))
                cmd.Parameters.AddWithValue("@descripcion", If(row.Cells(1).Value, DBNull.Value))
                ' An empty cell gives 0, which is the "(NO DEFINIDA)" commune.
                cmd.Parameters.AddWithValue("@comuna", CInt(Val(row.Cells(Me.ColumnComuna.Index).Value & "")))
                cmd.Parameters.AddWithValue("@ciudad", If(row.Cells(Me.ColumnCiudad.Index).Value, DBNull.Value))
                cmd.Parameters.AddWithValue("@login", login_id)
                cmd.CommandText = ssql
                cmd.ExecuteScalar()
            Next
            ' This runs after the upserts and removes the lines of the rows removed from the grid.
            If tipo = 1 Then
                ssql = "   DELETE addFrigPrediosFerias WHERE tipo=1 AND linea IN (" & borradas & ")"

            Else
                ssql = "   DELETE addFrigPrediosFerias WHERE tipo=2 AND linea IN (" & borradas & ")"
            End If
            cmd.Parameters.Clear()
            cmd.CommandText = ssql
            cmd.ExecuteNonQuery()
            sqlConn.Close()
            ' Resetting after the delete stops the next save from deleting the same lines again.
            borradas = "0"
            Info_Msgbox("Datos Grabados Correctamente", "Información")
            cambios = False
            Return True

        Catch ex As Exception
            ' After an error the function returns False, so FormClosing keeps the form open and
            ' BtnNuevo skips the reload.
            Alerta_Msgbox(ex.Message, "Alerta")
        End Try

    End Function
    ''' <summary>
    ''' Each finished edit re-checks the current row's code against the table and the grid, and
    ''' marks the form as changed.
    ''' </summary>
    Private Sub dgvAyuda_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellEndEdit
        dgvAyuda.CurrentRow.Cells(1).ErrorText = ""
        ExisteCodigo(dgvAyuda.CurrentRow)
        cambios = True
    End Sub
    ''' <summary>
    ''' Returns True when the row's code is already used by another stored line of the same kind, or
    ''' by another grid row. It then puts the message on the row's description cell.
    ''' </summary>
    Private Function ExisteCodigo(ByVal row As DataGridViewRow) As Boolean

        Dim ssql As String = ""
        Dim ds As New DataSet
        Dim sqlConn1 As New SqlConnection(StrCon)
        Dim da As New SqlDataAdapter(ssql, sqlConn1)
        sqlConn1.Open()
        ssql = ""
        Dim ssql1 As String = ""


        Dim cod As Object = row.Cells(0).Value
        If tipo = 1 Then
            ssql += " SELECT [linea],[codigo] ,[descripcion] FROM [addFrigPrediosFerias] WHERE tipo=1 AND codigo =@codigo"
            ' The row's own saved line, kept in its Tag, is excluded.
            ssql = ssql & " AND linea <> " & CInt(row.Tag)
        Else
            ssql += " SELECT [linea],[codigo] ,[descripcion] FROM [addFrigPrediosFerias] WHERE tipo=2 AND codigo =@codigo"
            ssql = ssql & " AND linea <> " & CInt(row.Tag)
        End If
        da.SelectCommand.CommandText = ssql
        da.SelectCommand.Parameters.AddWithValue("@codigo", If(cod Is Nothing, "", cod))

        ' The scalar is the line of the first match, which is at least 1, so any match passes.
        ' When there is no match the scalar has no value and the test fails.
        If da.SelectCommand.ExecuteScalar > 0 Then
            sqlConn1.Close()
            row.Cells(1).ErrorText = "Codigo se encuentra ingresado en Base de Datos"
            Return True
        End If
        sqlConn1.Close()
        ' Error texts are cleared on every row scanned until a match is found; then the code is
        ' compared with each other row.
        For Each row2 As DataGridViewRow In dgvAyuda.Rows
            If row2.IsNewRow = True Then Continue For
            row2.Cells(1).ErrorText = ""
            If row2.Index = row.Index Then Continue For
            If row2.Cells(0).Value = row.Cells(0).Value Then
                row.Cells(1).ErrorText = "Codigo se encuentra ingresada en Grilla"
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Rebuilds the grid from the table for the current kind and search boxes, and discards unsaved
    ''' edits and pending removals.
    ''' </summary>
    Private Sub Genera_Grid()
        gridok = False
        ' The previous label text is kept in the label's Tag so it can be restored if the load
        ' fails.
        Me.LblInfo.Tag = Me.LblInfo.Text
        Try
            Me.LblInfo.Text = "Cargando Datos..."
            Me.dgvAyuda.BackgroundColor = Color.White
            Me.dgvAyuda.Rows.Clear()
            Dim ssql As String = ""
            Dim dr As DataRow
            Dim ds As New DataSet
            Dim sqlConn1 As New SqlConnection(StrCon)
            Dim da As New SqlDataAdapter(ssql, sqlConn1)
            Dim fila As Integer
            Dim row As New DataGridViewRow
            sqlConn1.Open()
            ssql = ""
            ssql += " SELECT linea,codigo ,descripcion,comuna,ciudad FROM addFrigPrediosFerias"
            ssql = ssql & " WHERE tipo =" & tipo
            If Me.TxtbusId.Text <> "" Then
                ssql = ssql & " AND codigo =@codigo"
                da.SelectCommand.Parameters.AddWithValue("@codigo", Me.TxtbusId.Text)
            End If
            If Me.TxtbusDescripcion.Text <> "" Then
                ssql = ssql & " AND descripcion LIKE '%' + @descripcion + '%'"
                da.SelectCommand.Parameters.AddWithValue("@descripcion", Me.TxtbusDescripcion.Text)
            End If

            ssql += " ORDER BY codigo "
            da.SelectCommand.CommandText = ssql
            da.Fill(ds, "Tablas")
            sqlConn1.Close()
            For Each dr In ds.Tables(0).Rows
                ' The grid is unbound, so rows are added and filled one cell at a time.
                fila = Me.dgvAyuda.Rows.Add()
                row = Me.dgvAyuda.Rows(fila)
                row.Tag = dr("linea")
                row.Cells(0).Value = dr("codigo")
                row.Cells(1).Value = dr("descripcion")
                row.Cells(Me.ColumnComuna.Index).Value = dr("comuna")
                ' The region cell gets the commune id as well; see the region column's value
                ' member in CargaCombos.
                row.Cells(Me.ColumnRegion.Index).Value = dr("comuna")
                row.Cells(Me.ColumnCiudad.Index).Value = dr("ciudad")
            Next
            cambios = False
            borradas = "0"
            ' Rows.Count includes the empty new row; for example, 3 loaded rows show "Resultado
            ' 3".
            Me.LblInfo.Text = "Resultado " & (Me.dgvAyuda.Rows.Count - 1)
            gridok = True
        Catch ex As Exception
            Me.LblInfo.Text = Me.LblInfo.Tag
            Alerta_Msgbox(ex.Message, "Alerta")
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Reloads the grid, first offering to save pending edits; Cancel, or a failed save, leaves the
    ''' grid as it is.
    ''' </summary>
    Private Sub BtnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNuevo.Click
        If Me.cambios = True Then
            Select Case Pregunta_Msgbox("¿Desea Guardar Cambios?", "Confirmación")
                Case DialogResult.Yes
                    If GuardarGrilla() = True Then Genera_Grid()
                Case DialogResult.No
                    Genera_Grid()
            End Select
        Else
            Genera_Grid()
        End If
    End Sub
    ''' <summary>
    ''' Clearing either search box reloads the grid without that filter.
    ''' </summary>
    Private Sub TxtbusId_ButtonCustomClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtbusId.ButtonCustomClick
        Me.TxtbusId.Clear()
        Genera_Grid()
    End Sub
    Private Sub TxtbusDescripcion_ButtonCustomClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtbusDescripcion.ButtonCustomClick
        Me.TxtbusDescripcion.Clear()
        Genera_Grid()
    End Sub
    ''' <summary>
    ''' If the user answers No, the form closes and pending edits are lost; Cancel, or a failed
    ''' save, keeps the form open.
    ''' </summary>
    Private Sub FrmPrediosFerias_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.cambios = False Then Exit Sub
        Select Case Pregunta_Msgbox("¿Desea Guardar Cambios?", "Confirmación")
            Case DialogResult.Yes
                If GuardarGrilla() = False Then e.Cancel = True
            Case DialogResult.Cancel
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' When a commune changes after loading, the region cell gets the same commune id, so it shows
    ''' the matching region.
    ''' </summary>
    Private Sub dgvAyuda_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAyuda.CellValueChanged
        If Me.gridok = False Then Exit Sub
        If e.ColumnIndex = Me.ColumnComuna.Index Then
            If Not IsNothing(dgvAyuda.CurrentCell) Then
                ' The value is taken from the current cell, which is the commune cell that was
                ' just edited.
                Me.dgvAyuda.CurrentRow.Cells(Me.ColumnRegion.Index).Value = Me.dgvAyuda.CurrentCell.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the code cell of the new-row placeholder and starts editing it.
    ''' </summary>
    Private Sub NuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoToolStripMenuItem.Click
        Me.dgvAyuda.CurrentCell = Me.dgvAyuda.Rows(Me.dgvAyuda.NewRowIndex).Cells(0)
        Me.dgvAyuda.BeginEdit(True)
    End Sub

    Private Sub EditarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarToolStripMenuItem.Click
        Me.dgvAyuda.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' Removes the current row from the grid; the table follows on the next save.
    ''' </summary>
    Private Sub EliminarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem.Click
        If IsNothing(Me.dgvAyuda.CurrentRow) OrElse Me.dgvAyuda.CurrentRow.IsNewRow Then Exit Sub
        ' An unsaved row has no Tag, so ",0" is appended, which matches no stored line.
        borradas &= "," & CInt(Me.dgvAyuda.CurrentRow.Tag)
        Me.dgvAyuda.Rows.Remove(Me.dgvAyuda.CurrentRow)
        cambios = True
    End Sub
End Class
