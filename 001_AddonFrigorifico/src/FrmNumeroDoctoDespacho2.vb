''' <summary>
''' Asks for the number of a new sales document of type codigodoc (group codigogru), titled from
''' its Tag and proposing the next one after the last stored. Aceptar puts it in folio; Cancelar
''' leaves folio empty. CheckBoxX1 asks to open the document once saved.
''' </summary>
Public Class FrmNumeroDoctoDespacho2

    ' The default instance is shown again for every document, so each showing starts over.
    Private Sub FrmNumeroDoctoDespacho2_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Exit Sub
        Me.Text = Me.Tag & ""
        MdlVariables.folio = ""
        BuscaCorrelativo()
    End Sub

    Private Sub BuscaCorrelativo()
        TxtNumDocto.Text = "1"
        Try
            Dim unEncabezado As New ClsEncDoc(StrCon)
            unEncabezado.grudoc = codigogru & ""
            If unEncabezado.UltimoDocto() AndAlso IsNumeric(unEncabezado.numinv) Then
                TxtNumDocto.Text = CStr(CLng(unEncabezado.numinv) + 1)
            End If
        Catch ex As Exception
            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", "Error al Buscar Correlativo " & ex.Message), ex.StackTrace, False, MessageBoxIcon.Error, "Error")
        End Try
    End Sub

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        If TxtNumDocto.Text.Trim <> "" Then MdlVariables.folio = TxtNumDocto.Text.Trim
        Me.Close()
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        MdlVariables.folio = ""
        Me.Close()
    End Sub
End Class
