' Shows a generated Stimulsoft report in a viewer control and closes the form when the viewer
' closes. Enter in the form or the viewer redraws the report, F6 recompiles it, and
' double-clicking a text component in the "Informe Faena" report opens the source document named
' in that component's tag through ClsMDocumentos and FrmMenu.AbriDocumento.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.StiOptions
Public Class FrmVisorStimulsoft

    '   Formulario que nos mostrara el reporte  generado

    Private Sub StiViewerControl1_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles StiViewerControl1.Close
        Me.Close()

    End Sub

    Private Sub FrmVisorStimulsoft_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub StiViewerControl1_ClickComponent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StiViewerControl1.ClickComponent
        'nada
    End Sub

    ''' <summary>
    ''' The tag is split on '@': the first part is looked up as an SII code, the second part is
    ''' passed to AbriDocumento with 10.
    ''' </summary>
    Private Sub StiViewerControl1_DoubleClickComponent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StiViewerControl1.DoubleClickComponent
        'esto es para que on doble click en un informe te abra el documento de origen

        If TypeOf sender Is StiText Then
            Dim Texto As New StiText
            Texto = CType(sender, StiText)
            If Not IsNothing(Texto.TagValue) Then
                Dim Codigos(10) As String
                Dim SubCodigos() As String
                Dim etiqueta As String = ""
                etiqueta = Texto.TagValue.ToString
                ' Only the report named "Informe Faena" reacts to a double-click; any other report
                ' name falls into the empty Case Else.
                Select Case Texto.Report.ReportName
                    Case "Informe Faena"
                        If etiqueta <> "" Then
                            ' A tag without '@' yields a single element, so SubCodigos(1) would be
                            ' out of range.
                            SubCodigos = etiqueta.Split("@"c)
                            Dim mDoc As New ClsMDocumentos(StrCon)
                            mDoc.CodSII = SubCodigos(0)
                            ' The document opens only when BuscaCodSII finds the code, which fills
                            ' mDoc.coddoc.
                            If mDoc.BuscaCodSII Then
                                FrmMenu.AbriDocumento(mDoc.coddoc, 10, SubCodigos(1))
                            End If
                        End If


                    Case Else


                End Select
            End If
        End If


    End Sub

    Private Sub FrmVisorStimulsoft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            StiViewerControl1.Report.InvokeRefreshViewer()
        End If
    End Sub
    Private Sub StiViewerControl1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles StiViewerControl1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            StiViewerControl1.Report.InvokeRefreshViewer()
        End If
    End Sub
    'velocidad de refresco al actualziar datos del .mrt  en el HD
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning False leaves F6 unhandled, so after recompiling the key still reaches the
        ' normal key processing.
        If StiViewerControl1.Visible And keyData = Keys.F6 Then
            StiViewerControl1.Report.Compile()
            Return False
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
End Class
