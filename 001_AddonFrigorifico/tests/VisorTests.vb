Imports Addon_Frigorifico
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Viewer

Public Class VisorTests

    ''' <summary>
    ''' A double click on a text of the "Informe Faena" tagged "33@1001" opens invoice 1001 (SII
    ''' code 33); a tag whose SII code is no document type opens nothing, and a document that does
    ''' not exist is reported.
    ''' </summary>
    <Fact>
    Public Sub DobleClicEnUnDocumentoDelInformeFaenaLoMuestra()
        ' Every sales header is removed, so invoice 1001 is the only document that can be found.
        BaseDatos.Ejecutar("DELETE FROM venEncabezado")
        BaseDatos.Ejecutar("INSERT INTO venEncabezado (grudoc, coddoc, numinv, codsii, fecdoc, rutcte, neto, iva, total) VALUES (10, 1, 1001, 33, '15-03-2026', 76123456, 100000, 19000, 119000)")
        Dim informe As New StiReport With {.ReportName = "Informe Faena"}
        Dim pagina As New StiPage
        informe.Pages.Add(pagina)
        ' A tag holds the SII code and the document number separated by "@".
        pagina.Components.Add(New StiText With {.Name = "Factura", .Text = "Factura 1001", .TagValue = "33@1001"})
        pagina.Components.Add(New StiText With {.Name = "Otro", .Text = "Otro", .TagValue = "99@5"})
        ' Number 7 does not exist, so this tag gives the "No existe" message, which names document
        ' 3.
        pagina.Components.Add(New StiText With {.Name = "Guia", .Text = "Guía 7", .TagValue = "52@7"})
        Dim cerrado As Boolean
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub()
                          Dim visor As New FrmVisorStimulsoft
                          visor.Show()
                          Dim control = Pantalla.Control(Of StiViewerControl)(visor, "StiViewerControl1")
                          control.Report = informe
                          ' Line 0 is the page's heading.
                          control.DoubleClickLine(1)
                          ' The "99@5" tag adds no message; two messages are expected in all.
                          control.DoubleClickLine(2)
                          control.DoubleClickLine(3)
                          ' cerrado is read inside the step, before Pantalla disposes whatever
                          ' forms are left open.
                          control.InvokeClose()
                          cerrado = visor.IsDisposed
                      End Sub)
        ' The step opens the viewer itself, so the run starts with MdlVariables.Iniciar.
        pantalla.Ejecutar(AddressOf MdlVariables.Iniciar)

        Assert.Equal(2, pantalla.Mensajes.Count)
        ' Documento 1 is the coddoc of the inserted invoice row.
        Assert.StartsWith("Documento 1 N° 1001", pantalla.Mensajes(0))
        Assert.Contains("Cliente: 76123456", pantalla.Mensajes(0))
        Assert.Contains("Total: 119000", pantalla.Mensajes(0))
        Assert.Equal("No existe el Documento 3 N° 7", pantalla.Mensajes(1))
        Assert.True(cerrado)
    End Sub

End Class
