Imports System.Reflection
Imports Addon_Frigorifico
Imports Stimulsoft.Report.Viewer

''' <summary>
''' The three reports opened from the menu on two movements of February 2031: 910001 from a farm
''' (a steer, a heifer and a pig; the steer invoiced on invoice 7001; a head and two livers
''' condemned) and 910002 from a fair (an ox and a horse).
''' </summary>
Public Class InformesTests

    Private Shared Sub Movimientos()
        BaseDatos.Ejecutar("IF NOT EXISTS (SELECT 1 FROM Peldarex..Empresas WHERE rutemp = 91953000) INSERT INTO Peldarex..Empresas (rutemp, digemp, empresa) VALUES (91953000, '5', 'FRIGORIFICO DE PRUEBA')")
        BaseDatos.Ejecutar("DELETE FROM conCtacte WHERE rutcte = 77100200")
        BaseDatos.Ejecutar("INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (77100200, 'K', 'GANADERA SUR')")
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalEnc WHERE correlativo IN (910001, 910002)")
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalDetalle WHERE idcorrelativo IN (910001, 910002)")
        BaseDatos.Ejecutar("DELETE FROM addFrigDeco WHERE idcorrelativo IN (910001, 910002)")
        BaseDatos.Ejecutar("DELETE FROM venEncabezado WHERE grudoc = 10 AND coddoc = 1 AND numinv = 7001")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut, tipoorigen, origen, fechaingreso, guiafactura, irecepcion, guialibretrans, tiporeferencia, estado) VALUES (910001, 1, 77100200, 1, 1, '10-02-2031', 'GF-1', 'R-1', 'GL-1', 1, 0)")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut, tipoorigen, origen, fechaingreso, guiafactura, irecepcion, guialibretrans, tiporeferencia, estado) VALUES (910002, 2, 77100200, 2, 1, '10-02-2031', 'GF-2', 'R-2', 'GL-2', 1, 0)")
        Dim lineas = {"910001, 1, 1, 4, '501', 120.5, 119.5, 240, 33, 7001, '11-02-2031'",
                      "910001, 2, 1, 1, '502', 100, 100, 200, NULL, NULL, '11-02-2031'",
                      "910001, 3, 2, NULL, '503', 45, 45.5, 90.5, NULL, NULL, '11-02-2031'",
                      "910002, 1, 1, 11, '601', 150, 150, 300, NULL, NULL, '12-02-2031'",
                      "910002, 2, 5, NULL, '602', 125, 125, 250, NULL, NULL, '12-02-2031'"}
        For Each linea In lineas
            BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, clase, codigointerno, kgsizquierdo, kgsderecho, kgstotal, tipodoctotal, doctotal, fechafaena) VALUES (" & linea & ")")
        Next
        BaseDatos.Ejecutar("INSERT INTO addFrigDeco (idcorrelativo, cabeza, higado) VALUES (910001, 1, 2)")
        BaseDatos.Ejecutar("INSERT INTO venEncabezado (grudoc, coddoc, numinv, codsii, fecdoc, rutcte, neto, iva, total) VALUES (10, 1, 7001, 33, '11-02-2031', 77100200, 500000, 95000, 595000)")
    End Sub

    ''' <summary>Acts on the dialog T once it shows with no message box over it (the step that opened it waits on it).</summary>
    Private Shared Sub AlAbrir(Of T As Form)(accion As Action(Of T))
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   Dim dialogo = Pantalla.Ventana(Of T)()
                                   If dialogo Is Nothing OrElse Not dialogo.Visible OrElse Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "MessageBoxForm") Then Return
                                   reloj.Stop()
                                   accion(dialogo)
                               End Sub
        reloj.Start()
    End Sub

    ''' <summary>Opens the report of that menu entry for February 2031.</summary>
    Private Shared Sub InformeDeFebrero(entrada As String)
        AlAbrir(Of FrmRangoFechas)(Sub(rango)
                                       Pantalla.Control(Of DateTimePicker)(rango, "DtpDesde").Value = New Date(2031, 2, 1)
                                       Pantalla.Control(Of DateTimePicker)(rango, "DtpHasta").Value = New Date(2031, 2, 28)
                                       Pantalla.Control(Of Button)(rango, "BtnAceptar").PerformClick()
                                   End Sub)
        Pantalla.Menu(entrada)
    End Sub

    ''' <summary>
    ''' Opens Registro Faena on the movement chosen in the movements' help: found by its number and
    ''' double-clicked, or, for one that is gone, its number returned as the help returns it.
    ''' </summary>
    Private Shared Sub RegistroFaena(correlativo As Integer)
        AlAbrir(Of ayuMovimientos)(Sub(ayuda)
                                       Pantalla.Control(Of Control)(ayuda, "TxtFicha").Text = correlativo.ToString()
                                       ayuda.FILTRAR()
                                       Dim grilla = Pantalla.Control(Of DataGridView)(ayuda, "dgvAyuda")
                                       If grilla.RowCount = 0 Then
                                           retornointeger = correlativo
                                           ayuda.Close()
                                           Return
                                       End If
                                       grilla.CurrentCell = grilla.Rows(0).Cells("correlativo")
                                       GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grilla, {New DataGridViewCellEventArgs(grilla.CurrentCell.ColumnIndex, 0)})
                                   End Sub)
        Pantalla.Menu("Registro Faena")
    End Sub

    Private Shared Function Visor() As StiViewerControl
        Return Pantalla.Control(Of StiViewerControl)(Pantalla.Ventana(Of FrmVisorStimulsoft)(), "StiViewerControl1")
    End Function

    Private Shared Function Lineas() As List(Of String)
        Return Visor().Lines.Items.Cast(Of Object)().Select(Function(l) l.ToString()).ToList()
    End Function

    ''' <summary>
    ''' Informe Faena lists the five animals and counts and weighs them per type; a double click on
    ''' the steer's invoice shows invoice 7001.
    ''' </summary>
    <Fact>
    Public Sub ElInformeFaenaTotalizaPorTipoYAbreLaFactura()
        Movimientos()
        Dim impreso As New List(Of String)
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() InformeDeFebrero("Informe Faena")) _
                .Paso(Sub()
                          impreso = Lineas()
                          Visor().DoubleClickLine(impreso.IndexOf("Text61: 7001"))
                      End Sub) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Contains("Text1: FRIGORIFICO DE PRUEBA", impreso)
        Assert.Contains("Text47: Desde 01-02-2031 Hasta 28-02-2031", impreso)
        Assert.Equal({"NOVILLO", "VAQUILLA", "BUEY", "", ""}, impreso.Where(Function(l) l.StartsWith("Text27: ")).Select(Function(l) l.Substring(8)))
        Assert.Contains("Text46:       77100200-K", impreso)
        Assert.Equal({"VACUNO", "3", "740,0", "CERDO", "1", "90,5", "CABALLO Y YEGUAS", "1", "250,0", "TOTAL", "5", "1.080,5"},
                     impreso.Where(Function(l) {"Text73", "Text35", "Text37", "Text38", "Text39", "Text40"}.Contains(l.Split(":"c)(0))).Select(Function(l) l.Substring(l.IndexOf(": ") + 2)))
        Assert.Single(pantalla.Mensajes)
        Assert.StartsWith("Documento 1 N°", pantalla.Mensajes(0))
        Assert.Contains("Total: 595000", pantalla.Mensajes(0))
    End Sub

    ''' <summary>
    ''' The intake report gives one row per movement with its heads per class, and sums them by
    ''' origin: the farm's two cattle and the fair's ox. A lamb of the fair, with no column on the
    ''' rows, is left out of the row total as it is out of the footer's; the fair's lamb and sheep
    ''' make its sheep column of the summary.
    ''' </summary>
    <Fact>
    Public Sub ElIngresoPorOrigenCuentaPorClaseYOrigen()
        Movimientos()
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, codigointerno, fechafaena) VALUES (910002, 3, 3, '603', '12-02-2031')")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, codigointerno, fechafaena) VALUES (910002, 4, 4, '604', '12-02-2031')")
        Dim impreso As New List(Of String)
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() InformeDeFebrero("Ingreso por Origen y Destino")) _
                .Paso(Sub() impreso = Lineas()) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Contains("Text79: Desde: 01.02.2031 Hasta: 28.02.2031", impreso)
        Assert.Equal({"910001", "910002"}, impreso.Where(Function(l) l.StartsWith("Text98: ")).Select(Function(l) l.Substring(8)))
        Assert.Equal({"1", "0"}, impreso.Where(Function(l) l.StartsWith("Text10: ")).Select(Function(l) l.Substring(8)))
        Assert.Equal({"3 ", "3 "}, impreso.Where(Function(l) l.StartsWith("Text23: ")).Select(Function(l) l.Substring(8)))
        Assert.Contains("Text89: 6 ", impreso)
        Assert.Contains("Text25: 1", impreso)
        Assert.Contains("Text54: 2", impreso)
        Assert.Contains("Text39: 2", impreso)
        Assert.Contains("Text66: 7", impreso)
        Assert.Contains("Text93: 3", impreso)
    End Sub

    ''' <summary>
    ''' The slaughter record of movement 910001 picked in the movements' help: header, its three
    ''' animals, their weight and lot range, and the condemnations; a movement that does not exist
    ''' prints no animals.
    ''' </summary>
    <Fact>
    Public Sub ElRegistroFaenaMuestraElMovimientoElegido()
        Movimientos()
        Dim impreso As New List(Of String)
        Dim inexistente As New List(Of String)
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() RegistroFaena(910001)) _
                .Paso(Sub()
                          impreso = Lineas()
                          Pantalla.Ventana(Of FrmVisorStimulsoft)().Close()
                          RegistroFaena(919999)
                      End Sub) _
                .Paso(Sub() inexistente = Lineas()) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Contains("Text5: REGISTRO FAENA N° 910001", impreso)
        Assert.Contains("Text13: GANADERA SUR", impreso)
        Assert.Contains("Text30: PREDIO", impreso)
        Assert.Contains("Text23: 501-503 ", impreso)
        Assert.Contains("Text48: 3", impreso)
        Assert.Contains("Text47: 531", impreso)
        Assert.Equal({"240,0", "200,0", "90,5"}, impreso.Where(Function(l) l.StartsWith("Text15: ")).Select(Function(l) l.Substring(8)))
        Assert.Contains("DataaddFrigDeco_cabeza: 1", impreso)
        Assert.Contains("DataaddFrigDeco_higado: 2", impreso)
        Assert.DoesNotContain(inexistente, Function(l) l.StartsWith("Text15: "))
        Assert.Contains("Text48: 0", inexistente)
    End Sub

End Class
