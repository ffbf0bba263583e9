Imports System.IO
Imports System.Reflection
Imports Addon_Frigorifico
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Design

Public Class DiseñadorTests

    ''' <summary>
    ''' Looked up again on every call, because the designer window is closed and reopened within one
    ''' test and an earlier reference would point at the previous window's control.
    ''' </summary>
    Private Shared Function Diseñador() As StiDesignerControl
        Return Pantalla.Control(Of StiDesignerControl)(Pantalla.Ventana(Of FrmDiseñadorPesaje)(), "StiDesignerControl1")
    End Function

    ''' <summary>
    ''' Gathers the Text of every StiText on all pages, so a report that was saved and then loaded
    ''' again can be compared with the texts added to it.
    ''' </summary>
    Private Shared Function Textos(reporte As StiReport) As List(Of String)
        Return reporte.Pages.SelectMany(Function(p) p.Components.OfType(Of Components.StiText)()).Select(Function(t) t.Text).ToList()
    End Function

    ''' <summary>Handlers hooked on the designer's global events.</summary>
    Private Shared Function Manejadores() As Integer
        ' Reads the private static delegate fields behind the three events by reflection and adds
        ' up the lengths of their invocation lists. A field with no handler holds Nothing, the
        ' null-conditional yields Nothing and If turns that into 0. Tests compare the count before
        ' and after, so handlers left by earlier tests do not affect the result.
        Return {"SavingReportInDesigner", "LoadingReportInDesigner", "ClosingDesigner"}.Sum(Function(n) If(CType(GetType(StiOptions.Engine.GlobalEvents).GetField(n, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), [Delegate])?.GetInvocationList().Length, 0))
    End Function

    Private Shared Function Plantillas(nombre As String) As Integer
        ' The name is bound as @p0, so the count tells one stored row apart from none or from a
        ' duplicate.
        Return CInt(BaseDatos.Valor("SELECT COUNT(*) FROM AddFrigFormatos WHERE nombre_archivo = @p0", nombre))
    End Function

    ''' <summary>
    ''' No weighing template yet: "Yes" stores a blank one and opens it with the Ds_Plantilla fields;
    ''' a text added and saved comes back when the designer is opened again. Each closed designer
    ''' unhooks its handlers from the global events.
    ''' </summary>
    <Fact>
    Public Sub UnaPlantillaNuevaSeGuardaYVuelveConLosCamposDelDataSet()
        ' With the table empty, the designer has no template to load and has to ask about creating
        ' a blank one.
        BaseDatos.Ejecutar("DELETE FROM AddFrigFormatos")
        Dim manejadoresAntes = Manejadores()
        Dim fuentes As New List(Of String)
        Dim textosAlVolver As New List(Of String)
        Dim pantalla As New Pantalla
        ' The queued answers are used in order for the dialogs the program shows: the first
        ' accepts the blank template and the second answers the save-changes question, matching
        ' the two messages checked at the end.
        pantalla.Respuestas.Enqueue(DialogResult.Yes)
        pantalla.Respuestas.Enqueue(DialogResult.Yes)
        pantalla.Paso(Sub() Pantalla.Menu("Diseñador de Pesaje")) _
                .Paso(Sub()
                          ' Each source is flattened to "name:col1,col2,...", so one Contains
                          ' check covers both the source and one of its columns.
                          fuentes = Diseñador().Report.Dictionary.DataSources.Select(Function(d) d.Name & ":" & String.Join(",", d.Columns.Select(Function(c) c.Name))).ToList()
                          Diseñador().AddText("Peso vivo")
                          Diseñador().InvokeSave()
                          Diseñador().InvokeClose()
                      End Sub) _
                .Paso(Sub() Pantalla.Menu("Diseñador de Pesaje")) _
                .Paso(Sub()
                          ' The template now exists, so this second opening shows no prompt, and
                          ' the texts read here come from the stored template.
                          textosAlVolver = Textos(Diseñador().Report)
                          Diseñador().InvokeClose()
                      End Sub) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal({"No existe Formato ¿Desea Crear uno en Blanco?", "¿Desea Guardar los Cambios?"}, pantalla.Mensajes)
        Assert.Contains(fuentes, Function(f) f.StartsWith("Empresa:") AndAlso f.Contains("rutemp"))
        Assert.Contains(fuentes, Function(f) f.StartsWith("Pesaje:") AndAlso f.Contains("kgstotal"))
        Assert.Equal({"Peso vivo"}, textosAlVolver)
        ' Equal counts show that both designer openings removed the handlers they had added.
        Assert.Equal(manejadoresAntes, Manejadores())
        Assert.Equal(1, Plantillas("plantillaPesaje"))
        Assert.Equal(0, Plantillas("plantillaOrdenFaena"))
    End Sub

    ''' <summary>"No" to a blank template closes the designer and stores nothing.</summary>
    <Fact>
    Public Sub SinPlantillaYRespondiendoNoNoSeGuardaNada()
        BaseDatos.Ejecutar("DELETE FROM AddFrigFormatos")
        Dim manejadoresAntes = Manejadores()
        Dim abierto As Boolean = True
        Dim pantalla As New Pantalla
        ' Only one answer is queued: "No" to the blank-template question. No save question
        ' follows.
        pantalla.Respuestas.Enqueue(DialogResult.No)
        pantalla.Paso(Sub() Pantalla.Menu("Diseñador de Orden Faena")) _
                .Paso(Sub()
                          ' Nothing here means the designer closed on "No" instead of staying open
                          ' with an empty report.
                          abierto = Pantalla.Ventana(Of FrmDiseñadorPesaje)() IsNot Nothing
                          Pantalla.Ventana(Of FrmMenu)().Close()
                      End Sub)
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal({"No existe Formato ¿Desea Crear uno en Blanco?"}, pantalla.Mensajes)
        Assert.False(abierto)
        Assert.Equal(manejadoresAntes, Manejadores())
        Assert.Equal(0, Plantillas("plantillaOrdenFaena"))
    End Sub

    ''' <summary>
    ''' An existing slaughter-order template is overwritten in its own row on save; closing with
    ''' changes asks, "Cancel" keeps the designer open and "No" closes it without saving again.
    ''' </summary>
    <Fact>
    Public Sub GuardarUnaPlantillaExistenteSobrescribeSuFila()
        BaseDatos.Ejecutar("DELETE FROM AddFrigFormatos")
        ' Stores a report named Anterior under plantillaOrdenFaena, with loging and logmod set to
        ' 'OTRO', so the test can see whether saving updates this row or adds another.
        Dim anterior As New StiReport With {.ReportName = "Anterior"}
        Dim bytes As New MemoryStream
        anterior.Save(bytes)
        BaseDatos.Ejecutar("INSERT INTO AddFrigFormatos (nombre_archivo, archivo, loging, logmod) VALUES ('plantillaOrdenFaena', @p0, 'OTRO', 'OTRO')", bytes.ToArray())
        Dim fuentes As New List(Of String)
        Dim abiertoTrasCancelar As Boolean
        Dim pantalla As New Pantalla
        ' Cancel answers the first close, which has unsaved text, and keeps the designer open. No
        ' answers the second close and discards "Sin guardar".
        pantalla.Respuestas.Enqueue(DialogResult.Cancel)
        pantalla.Respuestas.Enqueue(DialogResult.No)
        pantalla.Paso(Sub() Pantalla.Menu("Diseñador de Orden Faena")) _
                .Paso(Sub()
                          fuentes = Diseñador().Report.Dictionary.DataSources.Select(Function(d) d.Name).ToList()
                          Diseñador().AddText("Orden N°")
                          ' The explicit save asks nothing; both messages checked at the end come
                          ' from the two closes.
                          Diseñador().InvokeSave()
                          Diseñador().AddText("Sin guardar")
                          Diseñador().InvokeClose()
                          abiertoTrasCancelar = Pantalla.Ventana(Of FrmDiseñadorPesaje)() IsNot Nothing
                          Diseñador().InvokeClose()
                      End Sub) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal({"¿Desea Guardar los Cambios?", "¿Desea Guardar los Cambios?"}, pantalla.Mensajes)
        Assert.True(abiertoTrasCancelar)
        Assert.Equal({"Empresa", "Orden Faena", "Fecha Orden Faena"}, fuentes)
        Assert.Equal(1, Plantillas("plantillaOrdenFaena"))
        ' logmod no longer holds the 'OTRO' written above, so the save rewrote this same row.
        Assert.Equal("PRUEBAS", BaseDatos.Valor("SELECT logmod FROM AddFrigFormatos WHERE nombre_archivo = 'plantillaOrdenFaena'"))
        Dim guardado As New StiReport
        ' The stored bytes load back as a report holding only the text saved before Cancel; "Sin
        ' guardar" was dropped by the "No".
        guardado.Load(CType(BaseDatos.Valor("SELECT archivo FROM AddFrigFormatos WHERE nombre_archivo = 'plantillaOrdenFaena'"), Byte()))
        Assert.Equal({"Orden N°"}, Textos(guardado))
    End Sub

End Class
