' Provides a lookup window for animal movement headers: it queries addFrigMovAnimalEnc joined to
' conCtacte, shows the matches in dgvAyuda and returns the chosen correlativo through
' retornointeger. FILTRAR rebuilds the query from the three filter text boxes and the destination
' combo, then FormatGrid shows and orders the columns. Grid key presses are redirected into the
' filter box that matches the current column, and each box's Enter handler moves the grid's
' current cell to its own column, so typing follows the column the user is on. Opening, creating
' and deleting records goes through FrmMovimiento, which receives a Tag dictionary, and through
' unencabezado.
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Printing
Imports System.Data
Imports Stimulsoft.Report
Imports DevComponents.DotNetBar

Public Class ayuMovimientos
    Private colum As String
    Private datos As New Dictionary(Of String, String)

    Private tipo As Integer
    Private periodo, mes As String
    Public unencabezado As ClsEncabezado

    ''' <summary>
    ''' Sets up the form. Because tipo is assigned 2 before the size check, the shorter layout with
    ''' the New/Edit/Delete buttons hidden is the one that runs here.
    ''' </summary>
    Private Sub ayu_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' If this changes the index, it raises SelectedIndexChanged, which runs FILTRAR as well.
        CmbDestino.SelectedIndex = 0
        unencabezado = New ClsEncabezado(StrCon)
        Carga_UNegocio()
        Me.FILTRAR()
        dgvAyuda.Focus()
        tipo = 2
        If tipo = 1 Then
            Me.Size = New System.Drawing.Size(749, 450)
        Else
            Me.Size = New System.Drawing.Size(749, 410)
            Me.BtnNuevo.Visible = False
            Me.BtnEditar.Visible = False
            Me.BtnEliminar.Visible = False
        End If
        ' Setting the same minimum and maximum size stops the user from resizing the window.
        Me.MinimumSize = Me.Size
        Me.MaximumSize = Me.Size
    End Sub

    Function Carga_UNegocio() As Boolean
        Try

        Catch ex As Exception
            Log(dirdellog, $"ERROR – ‘{"Problemas al Definir Carga de Negocio " & ex.Message}’", ex.StackTrace, True, MessageBoxIcon.Error, "Error")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Must run after DataSource is set, because it looks up columns by the names the SELECT in
    ''' FILTRAR produces. Any failure clears the status label, logs the error and closes the form.
    ''' </summary>
    Private Sub FormatGrid()
        Try
            With dgvAyuda
                .AllowUserToAddRows = False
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
                .ReadOnly = True
                .RowHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .ShowEditingIcon = False
                ' This later assignment wins, so the grid allows multiple selection, which
                ' Eliminar uses to delete several rows.
                .MultiSelect = True
            End With

            'Oculta todas las columnas
            For Each col As DataGridViewColumn In dgvAyuda.Columns
                col.Visible = False
            Next

            With dgvAyuda.Columns("correlativo")
                .Width = 100
                .HeaderText = "Correlativo"
                .Visible = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DisplayIndex = 0
            End With


            With dgvAyuda.Columns("destinodesc")
                .Width = 300
                .HeaderText = "DESTINO"
                .Visible = True
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DisplayIndex = 1
            End With

            With dgvAyuda.Columns("rut_completo")
                .Width = 100
                .HeaderText = "Cliente/Proveedor"
                .Visible = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DisplayIndex = 2
            End With
            With dgvAyuda.Columns("nomcte")
                .Width = 300
                .HeaderText = "Nombre"
                .Visible = True
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DisplayIndex = 3
            End With
            With dgvAyuda.Columns("observaciones")
                .Width = 300
                .HeaderText = "Observación"
                .Visible = True
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DisplayIndex = 4
            End With
            With dgvAyuda.Columns("estadodesc")
                .Width = 300
                .HeaderText = "ESTADO"
                .Visible = True
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DisplayIndex = 5
            End With

        Catch ex As Exception
            LblInfo.Text = ""
            Bar1.Refresh()
            Log(dirdellog, $"ERROR – ‘{"Problemas Formato Columnas " & ex.Message}’", ex.StackTrace, True, MessageBoxIcon.Exclamation, "Error")
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Enter accepts the current row. A printable ASCII key (codes 32 to 126) or Backspace is sent
    ''' to the filter box for the current column: correlativo goes to TxtFicha, rut_completo to
    ''' TxtRut and nomcte to TxtNombress. Keys pressed on other columns do nothing here.
    ''' </summary>
    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress
        Dim row As DataGridViewRow = dgvAyuda.CurrentRow
        If IsNothing(dgvAyuda.CurrentCell) Then Exit Sub
        Dim colactual As String = dgvAyuda.CurrentCell.OwningColumn.Name
        colum = colactual
        Dim tecla As Char = e.KeyChar
        If tecla = Chr(Keys.Enter) Then
            Me.Aceptar()
        ElseIf (32 <= AscW(tecla) AndAlso AscW(tecla) <= 126) OrElse (Keys.Back = AscW(tecla)) Then
            Dim foco As DevComponents.DotNetBar.Controls.TextBoxX = Nothing
            'Busca el foco
            Select Case colactual
                Case "correlativo"
                    foco = Me.TxtFicha
                Case "rut_completo"
                    foco = Me.TxtRut
                Case "nomcte"
                    foco = Me.TxtNombress
            End Select
            'Manda el foco al campo encontrado
            If Not IsNothing(foco) Then
                foco.Tag = 1
                foco.Focus()
                ' Backspace is applied directly by trimming one character, for example "1234"
                ' becomes "123", because the box does not receive the original key event.
                If Keys.Back = AscW(e.KeyChar) Then
                    If Len(foco.Text) > 0 Then
                        foco.Text = Mid(foco.Text, 1, Len(foco.Text) - 1)
                    End If
                Else
                    ' Focus has already moved to the text box, so the key sent here is typed into
                    ' that box and not into the grid.
                    SendKeys.Send(CStr(e.KeyChar))
                End If
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid from the database using the current filters and reports the row count in
    ''' LblInfo. Errors are logged and leave the grid empty, because DataSource was cleared first.
    ''' </summary>
    Sub FILTRAR()
        Try
            LblInfo.Text = "Cargando..."
            Bar1.Refresh()
            dgvAyuda.DataSource = Nothing
            Dim str = ""
            Dim Dt As New DataSet
            Dim Con As New SqlConnection(StrCon)
            ' The adapter starts with an empty command. Parameters are added to its SelectCommand
            ' while the WHERE clause is built, and the final text is assigned just before Fill, so
            ' both always go together.
            Dim Da As New SqlDataAdapter(str, Con)
            Con.Open()
            Dim pficha As String
            Dim prut As String
            ' A non-numeric ticket value becomes 0. For example, "abc" filters on correlativo = 0.
            If IsNumeric(TxtFicha.Text) Then pficha = TxtFicha.Text Else pficha = 0
            If IsNumeric(TxtRut.Text) Then prut = TxtRut.Text Else prut = 0
            ' The CASE expressions turn destino 1/2 into INTERNO/CLIENTE and estado 0/1/2 into
            ' PENDIENTE/PARCIAL/CERRADO. The LEFT JOIN keeps movements that have no matching
            ' account, and rut_completo joins the rut and its check digit with a hyphen.
            str =
            "  SELECT        addFrigMovAnimalEnc.correlativo, addFrigMovAnimalEnc.destino, CASE [destino] WHEN 1 THEN 'INTERNO' WHEN 2 THEN 'CLIENTE' END AS destinodesc, " &
            " CASE estado WHEN 0 THEN 'PENDIENTE' WHEN 1 THEN 'PARCIAL' WHEN 2 THEN 'CERRADO' END AS estadodesc, addFrigMovAnimalEnc.rut, conCtacte.digcte, " &
            " conCtacte.nomcte, addFrigMovAnimalEnc.fechaingreso,addFrigMovAnimalEnc.observaciones," &
            "  CONVERT(varchar, addFrigMovAnimalEnc.rut) + '-' + conCtacte.digcte AS rut_completo" &
            " FROM            addFrigMovAnimalEnc LEFT OUTER JOIN" &
            "              conCtacte ON addFrigMovAnimalEnc.rut = conCtacte.rutcte" &
            " WHERE 1=1"

            If TxtFicha.Text.Trim <> "" Then
                str &= " AND addFrigMovAnimalEnc.correlativo=@correlativo"
                Da.SelectCommand.Parameters.AddWithValue("@correlativo", pficha)
            End If
            If TxtNombress.Text <> "" Then
                ' The name and rut filters are substring matches. For example, typing "123" in
                ' TxtRut matches a rut of 11234567, because the number is compared with LIKE
                ' '%123%'.
                str &= " AND conCtacte.nomcte LIKE '%' + @nomcte + '%'"
                Da.SelectCommand.Parameters.AddWithValue("@nomcte", TxtNombress.Text.Trim)
            End If
            If TxtRut.Text.Trim <> "" Then
                str &= " AND addFrigMovAnimalEnc.rut LIKE '%' + @rut + '%'"
                Da.SelectCommand.Parameters.AddWithValue("@rut", TxtRut.Text.Trim)
            End If
            ' Index 0 of the combo means no destination filter. Index 1 filters destino = 1, and
            ' any higher index filters destino = 2.
            If CmbDestino.SelectedIndex > 0 Then
                If CmbDestino.SelectedIndex = 1 Then
                    str &= " AND addFrigMovAnimalEnc.DESTINO=" & 1
                Else
                    str &= " AND addFrigMovAnimalEnc.DESTINO=" & 2
                End If
            End If
            ' The newest correlativos come first, so row 0 is the most recent match.
            str &= " ORDER BY addFrigMovAnimalEnc.correlativo DESC "
            Da.SelectCommand.CommandText = str
            Da.Fill(Dt, "Tabla")
            Con.Close()
            dgvAyuda.DataSource = Dt.Tables(0)
            Me.FormatGrid()
            ' The first row is selected only when the ticket or rut box had focus. Focus then
            ' moves to the grid whenever there are results.
            If dgvAyuda.RowCount > 0 Then
                Select Case True
                    Case TxtFicha.Focused
                        dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(0)
                        dgvAyuda.Rows(0).Selected = True
                    Case TxtRut.Focused
                        dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells(0)
                        dgvAyuda.Rows(0).Selected = True
                End Select
                dgvAyuda.Focus()
            End If
            LblInfo.Text = "Resultados (" & dgvAyuda.RowCount.ToString & ")"
            Bar1.Refresh()
        Catch ex As Exception
            LblInfo.Text = ""
            Bar1.Refresh()
            Log(dirdellog, $"ERROR – ‘{"Problemas al Obtener Datos " & ex.Message}’", ex.StackTrace, True, MessageBoxIcon.Exclamation, "Error")
        End Try
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        TxtFicha.Text = Nothing
        TxtNombress.Text = Nothing
        Me.FILTRAR()
        dgvAyuda.Focus()
    End Sub

    ''' <summary>
    ''' Enter runs the search and then puts the current cell on row 0's correlativo column. Marking
    ''' the key as handled keeps the Enter key from being processed further by the text box.
    ''' </summary>
    Private Sub TxtFicha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtFicha.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Me.FILTRAR()
            e.Handled = True
            If dgvAyuda.RowCount < 1 Then Exit Sub
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("correlativo")
            dgvAyuda.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Works like the ticket box, but the current cell lands on nomcte, so typing in the grid
    ''' afterwards returns to the name box.
    ''' </summary>
    Private Sub TxtNombress_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNombress.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Me.FILTRAR()
            If dgvAyuda.RowCount > 0 Then
                dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("nomcte")
                dgvAyuda.Rows(0).Selected = True
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Moving the current cell to correlativo when this box gets focus keeps the grid's key
    ''' redirection pointed at this same box.
    ''' </summary>
    Private Sub TxtFicha_Enter(sender As Object, e As EventArgs) Handles TxtFicha.Enter
        If dgvAyuda.RowCount < 1 Then Exit Sub
        dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("correlativo")
        dgvAyuda.Rows(0).Selected = True
    End Sub

    Private Sub TxtNombress_Enter(sender As Object, e As EventArgs) Handles TxtNombress.Enter
        If dgvAyuda.RowCount < 1 Then Exit Sub
        dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("nomcte")
        dgvAyuda.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Header clicks have a row or column index of -1 and are ignored. With tipo 2 a double click
    ''' selects the row, the same as pressing Enter.
    ''' </summary>
    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            If IsNothing(dgvAyuda.CurrentCell.Value) Then Exit Sub
            If tipo = 1 Then
                Me.Editar()
            Else
                Me.Aceptar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmMovimiento in edit mode for the current row's correlativo. If a FrmMovimiento whose
    ''' Tag "Id" matches is already open, that window is restored and activated instead, so one
    ''' record never gets two editors from here.
    ''' </summary>
    Private Sub Editar()
        Try
            If IsNothing(dgvAyuda.CurrentRow) OrElse IsNothing(dgvAyuda.CurrentRow.Cells("correlativo").Value) Then Exit Sub
            Dim pos As DataGridViewRow = dgvAyuda.CurrentRow
            Dim fila As Integer = pos.Index
            Dim columnaActual As Integer = dgvAyuda.CurrentCell.ColumnIndex
            Dim Abrir As Boolean = True
            Dim frm As Form

            If Application.OpenForms.OfType(Of FrmMovimiento)().Any Then
                Dim frmExiste As Form
                For Each frmExiste In Application.OpenForms.OfType(Of FrmMovimiento)()
                    ' The shared datos field is reused to read each open form's Tag. It is
                    ' replaced with a fresh dictionary before a new form is opened.
                    datos = frmExiste.Tag
                    If datos("Id") = pos.Cells("correlativo").Value.ToString Then
                        If frmExiste.WindowState = FormWindowState.Minimized Then frmExiste.WindowState = FormWindowState.Normal
                        frmExiste.Activate()
                        Abrir = False
                        Exit Sub
                    End If
                Next
            End If
            If Abrir = True Then
                datos = New Dictionary(Of String, String)
                ' The dictionary holds strings, so the Boolean values are stored as "False" and
                ' "True".
                datos("Nuevo") = False
                datos("Edicion") = True
                datos("Id") = pos.Cells("correlativo").Value.ToString
                datos("Descripcion") = ""
                frm = New FrmMovimiento
                frm.Tag = datos
                frm.Owner = Nothing
                frm.Show()
            End If
        Catch ex As Exception
            Log(dirdellog, $"ERROR– ‘{"Error Al Abrir Ficha " & ex.Message}’", ex.StackTrace, True, MessageBoxIcon.Information, "Cuadro de Mensaje")
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes confirmation, deletes every row whose correlativo cell is selected. Rows where
    ''' only other columns are selected are not deleted. The first failed Borrar stops the loop and
    ''' skips both the refresh and the success message.
    ''' </summary>
    Private Sub Eliminar()
        If IsNothing(dgvAyuda.CurrentRow) OrElse IsNothing(dgvAyuda.CurrentRow.Cells("correlativo").Value) Then
            Exit Sub
        End If
        Dim respuesta = Pregunta_Msgbox("¿Esta Seguro?", "Confirmación")
        If respuesta = vbYes Then

            For Each fil As DataGridViewRow In dgvAyuda.Rows
                If fil.Cells("correlativo").Selected Then
                    unencabezado.correlativo = fil.Cells("correlativo").Value
                    If Not unencabezado.Borrar Then Exit Sub

                End If
            Next
            FILTRAR()
            Info_Msgbox("Registros eliminados Correctamente", "Información")

        End If
    End Sub

    Private Sub BtnEliminar_Click(sender As Object, e As EventArgs) Handles BtnEliminar.Click
        Me.Eliminar()
    End Sub

    Private Sub BtnEditar_Click(sender As Object, e As EventArgs) Handles BtnEditar.Click
        Me.Editar()

    End Sub

    ''' <summary>
    ''' Opens an empty FrmMovimiento in creation mode. Id is an empty string and EdicionOK starts as
    ''' "False".
    ''' </summary>
    Private Sub Nuevo()
        datos = New Dictionary(Of String, String)
        datos("Nuevo") = True
        datos("Edicion") = False
        datos("Descripcion") = ""
        datos("Id") = ""
        datos("EdicionOK") = False

        Dim frm2 As New FrmMovimiento
        frm2.Tag = datos
        frm2.Show()
    End Sub
    Private Sub BtnNuevo_Click(sender As Object, e As EventArgs) Handles BtnNuevo.Click
        Me.Nuevo()
    End Sub

    ''' <summary>
    ''' Works like the ticket box, but the current cell lands on rut_completo.
    ''' </summary>
    Private Sub TxtRut_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRut.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Me.FILTRAR()
            If dgvAyuda.RowCount > 0 Then
                dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("rut_completo")
                dgvAyuda.Rows(0).Selected = True
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only tipo 2 returns a value: the current row's correlativo is written to the shared
    ''' retornointeger and the window closes. An empty correlativo leaves the form open and
    ''' unchanged.
    ''' </summary>
    Private Sub Aceptar()
        If tipo = 2 Then
            If IsNothing(dgvAyuda.CurrentRow.Cells("correlativo").Value) Then
            Else
                retornointeger = dgvAyuda.CurrentRow.Cells("correlativo").Value
                Me.Close()
            End If
        End If
    End Sub

    Private Sub TxtRut_Enter(sender As Object, e As EventArgs) Handles TxtRut.Enter
        If dgvAyuda.RowCount < 1 Then Exit Sub
        dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("rut_completo")
        dgvAyuda.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' The custom button on each filter box clears that filter and reloads, so removing one
    ''' condition is applied straight away.
    ''' </summary>
    Private Sub TxtFicha_ButtonCustomClick(sender As Object, e As EventArgs) Handles TxtFicha.ButtonCustomClick
        TxtFicha.Clear()
        Me.FILTRAR()
    End Sub

    Private Sub TxtRut_ButtonCustomClick(sender As Object, e As EventArgs) Handles TxtRut.ButtonCustomClick
        TxtRut.Clear()
        Me.FILTRAR()
    End Sub

    Private Sub TxtNombress_ButtonCustomClick(sender As Object, e As EventArgs) Handles TxtNombress.ButtonCustomClick
        TxtNombress.Clear()
        Me.FILTRAR()
    End Sub

    Private Sub NuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoToolStripMenuItem.Click
        Me.Nuevo()
    End Sub

    Private Sub EditarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarToolStripMenuItem.Click
        Me.Editar()
    End Sub

    Private Sub EliminarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem.Click
        Me.Eliminar()
    End Sub

    Private Sub CmbUniNeg_Enter(sender As Object, e As EventArgs)
        If dgvAyuda.RowCount < 1 Then Exit Sub
        dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("uninegdesc")
        dgvAyuda.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Any change of destination re-runs the query at once.
    ''' </summary>
    Private Sub CmbDestino_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbDestino.SelectedIndexChanged
        Me.FILTRAR()
    End Sub

    ''' <summary>
    ''' There is no text box for destination, so this only keeps the grid's current cell on the
    ''' destinodesc column.
    ''' </summary>
    Private Sub CmbDestino_Enter(sender As Object, e As EventArgs) Handles CmbDestino.Enter
        If dgvAyuda.RowCount > 0 Then
            dgvAyuda.CurrentCell = dgvAyuda.Rows(0).Cells("destinodesc")
            dgvAyuda.Rows(0).Selected = True
        End If
    End Sub
End Class
