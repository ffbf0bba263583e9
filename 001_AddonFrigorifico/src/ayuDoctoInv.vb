Imports System.Data.SqlClient

''' <summary>
''' Lookup of the movement numbers already taken, opened from FrmNumeroDoctoInv. A double click or
''' Enter puts the correlativo in retornointeger and closes.
''' </summary>
Public Class ayuDoctoInv

    ''' <summary>
    ''' The grid is read-only with a single full-row selection, which makes CurrentRow the only row
    ''' Aceptar can return; the list starts unfiltered.
    ''' </summary>
    Private Sub ayu_Load(sender As Object, e As EventArgs) Handles Me.Load
        With dgvAyuda
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With
        Me.FILTRAR()
    End Sub

    ''' <summary>
    ''' Lists the taken movements newest first. The 1=1 condition lets the optional filter be
    ''' appended with AND. An empty or non-numeric TxtFicha lists all movements.
    ''' </summary>
    Sub FILTRAR()
        Try
            Dim Dt As New DataTable
            Using Con As New SqlConnection(StrCon)
                Dim Da As New SqlDataAdapter("", Con)
                Dim str As String = "SELECT correlativo, fechaingreso, rut, observaciones FROM addFrigMovAnimalEnc WHERE 1=1"
                If IsNumeric(TxtFicha.Text) Then
                    str &= " AND correlativo=@correlativo"
                    ' The number goes in as a parameter; under es-CL, "12,5" passes IsNumeric and
                    ' CLng turns it into 12.
                    Da.SelectCommand.Parameters.AddWithValue("@correlativo", CLng(TxtFicha.Text))
                End If
                Da.SelectCommand.CommandText = str & " ORDER BY correlativo DESC"
                Da.Fill(Dt)
            End Using
            dgvAyuda.DataSource = Dt
            ' AllowUserToAddRows is off, so the count includes no blank new row.
            LblInfo.Text = "Resultados (" & dgvAyuda.RowCount.ToString & ")"
        Catch ex As Exception
            Log(DirDelLog, $"ERROR – ‘{"Problemas al Obtener Datos " & ex.Message}’", ex.StackTrace, True, MessageBoxIcon.Exclamation, "Error")
        End Try
    End Sub

    Private Sub Aceptar()
        ' With an empty list nothing is chosen, the form stays open and retornointeger keeps
        ' whatever it held.
        If IsNothing(dgvAyuda.CurrentRow) Then Exit Sub
        retornointeger = dgvAyuda.CurrentRow.Cells("correlativo").Value
        Me.Close()
    End Sub

    Private Sub dgvAyuda_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAyuda.CellDoubleClick
        ' RowIndex -1 is the column header, and a double click there must not accept.
        If e.RowIndex >= 0 Then Me.Aceptar()
    End Sub

    Private Sub dgvAyuda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgvAyuda.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then Me.Aceptar()
    End Sub

    Private Sub TxtFicha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtFicha.KeyPress
        ' Setting Handled keeps the text box from processing the Enter itself.
        If e.KeyChar = Chr(Keys.Enter) Then
            Me.FILTRAR()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing and then filtering brings back the full list.
    ''' </summary>
    Private Sub TxtFicha_ButtonCustomClick(sender As Object, e As EventArgs) Handles TxtFicha.ButtonCustomClick
        TxtFicha.Clear()
        Me.FILTRAR()
    End Sub
End Class
