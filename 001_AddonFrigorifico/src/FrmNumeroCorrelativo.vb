''' <summary>
''' Asks for the number of a new inventory document of type codigodoc, proposing the next one after
''' the last stored. Aceptar puts it in folio; Cancelar leaves folio empty.
''' </summary>
Public Class FrmNumeroCorrelativo

    ' The default instance is shown again for every document, so each showing starts over.
    Private Sub FrmNumeroCorrelativo_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Exit Sub
        MdlVariables.folio = ""
        BuscaCorrelativo()
    End Sub

    Private Sub BuscaCorrelativo()
        Dim unEncabezado As New ClsEncabezadoInv(StrCon)
        TxtNumDocto.Text = "1"
        If unEncabezado.UltimoDocto() AndAlso IsNumeric(unEncabezado.numinv) Then
            TxtNumDocto.Text = CStr(CLng(unEncabezado.numinv) + 1)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If TxtNumDocto.Text.Trim <> "" Then MdlVariables.folio = TxtNumDocto.Text.Trim
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MdlVariables.folio = ""
        Me.Close()
    End Sub
End Class
