''' <summary>
''' The add-on's main window: one menu entry per screen.
''' </summary>
Public Class FrmMenu

    ''' <summary>
    ''' From the TestVentas setting; the sales screens offer their test options only when True.
    ''' </summary>
    Public TestVentas As Boolean

    Private Sub MnuRevalorizaEntradas_Click(sender As Object, e As EventArgs) Handles MnuRevalorizaEntradas.Click
        FrmRevalorizaEntradas.Show()
    End Sub

    Private Sub MnuSalir_Click(sender As Object, e As EventArgs) Handles MnuSalir.Click
        Me.Close()
    End Sub

End Class
