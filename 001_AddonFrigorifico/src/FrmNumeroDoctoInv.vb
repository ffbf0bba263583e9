' Lets the user pick the number for a new inventory document, proposing one above the last stored
' header and refusing numbers already in use. The accepted value is left in the shared numerodoc
' and codigodoc variables when the form closes.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic

Public Class FrmNumeroDoctoInv
    Dim oConexion As New ClsConexion
    Dim unEncabezado As ClsEncabezado
    Dim Documentos As ClsMDocumentos

    Private Sub FrmNumeroDocto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        oConexion.BDD_("Peldarex_" & empresa_id)
        Documentos = New ClsMDocumentos(StrCon)

        oConexion.BDD_("Peldarex_" & empresa_id)
        unEncabezado = New ClsEncabezado(StrCon)

        ' Reset first, so closing at once with an empty box leaves numerodoc at 0.
        numerodoc = 0
        BuscaCorrelativo()

    End Sub


    ' Proposes the next free movement number.
    Private Sub BuscaCorrelativo()
        ' If UltimoDocto returns 41, the box shows 42.
        TxtNumDocto.Text = unEncabezado.UltimoDocto + 1
    End Sub


    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click

        If TxtNumDocto.Text <> "" Then
            codigodoc = 1
            numerodoc = TxtNumDocto.Text
            unEncabezado.correlativo = numerodoc
            ' A true result from Leer means a header with this correlativo already exists, so the
            ' user gets a fresh proposal and the form stays open.
            If (unEncabezado.Leer) Then
                MsgBox("Documento YA Existe", MsgBoxStyle.Information, "Atención")
                BuscaCorrelativo()
                TxtNumDocto.Focus()
            Else
                Me.Close()
            End If
        Else
            ' An empty box closes the form without touching codigodoc or numerodoc.
            Me.Close()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ayuDoctoInv.ShowDialog()
    End Sub
End Class
