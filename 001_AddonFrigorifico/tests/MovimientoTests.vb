Imports Addon_Frigorifico

''' <summary>
''' End-to-end tests that start the add-on through MdlVariables.Main, drive its windows with chained
''' steps, and then check both the message texts noted by the screen helper and the rows left in the
''' database. Each test first deletes and reinserts the rows it relies on, so a rerun starts from
''' the same data.
''' </summary>
Public Class MovimientoTests

    ''' <summary>
    ''' Deletes headers, lines and condemnation rows whose movement number lies in the inclusive
    ''' range. Lines and condemnations are keyed by idcorrelativo, not correlativo.
    ''' </summary>
    Private Shared Sub Limpiar(desde As Integer, hasta As Integer)
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalEnc WHERE correlativo BETWEEN @p0 AND @p1", desde, hasta)
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalDetalle WHERE idcorrelativo BETWEEN @p0 AND @p1", desde, hasta)
        BaseDatos.Ejecutar("DELETE FROM addFrigDeco WHERE idcorrelativo BETWEEN @p0 AND @p1", desde, hasta)
    End Sub

    ''' <summary>
    ''' Deletes before inserting, so a rerun does not meet a row already holding this RUT. The check
    ''' digit is fixed at 'K'.
    ''' </summary>
    Private Shared Sub Cliente(rut As Integer, nombre As String)
        BaseDatos.Ejecutar("DELETE FROM conCtacte WHERE rutcte = @p0", rut)
        BaseDatos.Ejecutar("INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (@p0, 'K', @p1)", rut, nombre)
    End Sub

    ''' <summary>
    ''' Typed lookup of a control by its name inside a window. It keeps the many control lookups in
    ''' the steps short.
    ''' </summary>
    Private Shared Function C(Of T As Control)(ventana As Form, nombre As String) As T
        Return Pantalla.Control(Of T)(ventana, nombre)
    End Function

    ''' <summary>
    ''' Reads the correlativo column of every grid row, in the grid's current order. The filter
    ''' assertions compare these lists exactly, so both membership and order count.
    ''' </summary>
    Private Shared Function Correlativos(lista As Form) As List(Of Long)
        Return C(Of DataGridView)(lista, "dgvAyuda").Rows.Cast(Of DataGridViewRow).Select(Function(r) CLng(r.Cells("correlativo").Value)).ToList()
    End Function

    ''' <summary>
    ''' Always acts on the first row, so the grid must hold at least one row or Rows(0) throws. The
    ''' grid has no public way to raise a cell double click, so the protected OnCellDoubleClick is
    ''' invoked through reflection. That reaches the same handlers a real double click would, for
    ''' the chosen column.
    ''' </summary>
    Private Shared Sub DobleClic(ventana As Form, columna As String)
        Dim grilla = C(Of DataGridView)(ventana, "dgvAyuda")
        grilla.CurrentCell = grilla.Rows(0).Cells(columna)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(grilla, {New DataGridViewCellEventArgs(grilla.CurrentCell.ColumnIndex, 0)})
    End Sub

    ''' <summary>
    ''' Raises the grid's KeyPress handlers through the protected OnKeyPress, with no real keyboard
    ''' input. Chr(8) is Backspace.
    ''' </summary>
    Private Shared Sub Tecla(ventana As Form, tecla As Char)
        GetType(DataGridView).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(C(Of DataGridView)(ventana, "dgvAyuda"), {New KeyPressEventArgs(tecla)})
    End Sub

    ''' <summary>
    ''' Looks up the context-menu item by its exact text. First throws if no item matches, so a
    ''' renamed menu entry makes the test fail here rather than silently doing nothing.
    ''' </summary>
    Private Shared Sub Contextual(ventana As Form, texto As String)
        Dim grilla = C(Of DataGridView)(ventana, "dgvAyuda")
        grilla.ContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = texto).PerformClick()
    End Sub

    ''' <summary>
    ''' From the list, "Nuevo" opens an empty movement; saving asks its number (the next free one is
    ''' proposed, a taken one refused), stores header, two lines and the condemnations, and "Editar"
    ''' in the list shows it all again. Saving it again updates it in place: a line removed goes away.
    ''' </summary>
    <Fact>
    Public Sub UnMovimientoNuevoSeNumeraGrabaYReabreDesdeLaLista()
        ' The range also removes a 7101 left by an earlier run, which the save to 7101 below
        ' needs.
        Limpiar(7100, 7199)
        Cliente(76100100, "AGRICOLA LOS AROMOS")
        BaseDatos.Ejecutar("DELETE FROM addFrigPrediosFerias WHERE tipo = 1 AND linea = 71")
        BaseDatos.Ejecutar("INSERT INTO addFrigPrediosFerias (tipo, linea, codigo, descripcion, comuna, ciudad) VALUES (1, 71, 710, 'FUNDO EL ROBLE', 10301, 'OSORNO')")
        ' Movement 7100 is taken on purpose, so the number dialog must refuse it before 7101 is
        ' accepted.
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut) VALUES (7100, 1, 76100100)")
        ' Computed after 7100 is inserted, so MAX is at least 7100. For example, with nothing
        ' above it, MAX = 7100 and the expected proposal is 7101.
        Dim siguiente = CInt(BaseDatos.Valor("SELECT MAX(correlativo) FROM addFrigMovAnimalEnc")) + 1
        ' These locals are captured by the step lambdas, so values read inside the running app
        ' survive until the assertions after Ejecutar returns.
        Dim propuesto = "", comuna = "", origen = "", lineas = 0, higado As Object = Nothing
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() Pantalla.Menu("Movimientos")) _
                .Paso(Sub() Contextual(Pantalla.Ventana(Of ayuMovimientos)(), "Nuevo")) _
                .Paso(Sub()
                          Dim frm = Pantalla.Ventana(Of FrmMovimiento)()
                          ' The header saved with this selection is asserted below to hold destino
                          ' 2.
                          C(Of ComboBox)(frm, "CmbDestino").SelectedIndex = 1
                          C(Of TextBox)(frm, "TxtRut").Text = "76100100"
                          C(Of ComboBox)(frm, "CmbOrigenPredioFeria").SelectedValue = 710
                          C(Of ComboBox)(frm, "CmbRegion").SelectedValue = 10
                          C(Of ComboBox)(frm, "CmbComcte").SelectedValue = 10301
                          C(Of TextBox)(frm, "TxtGuiaFactura").Text = "5511"
                          Dim lineasGrilla = C(Of DataGridView)(frm, "DgvProceso")
                          ' Values go in grid column order. "450,5" uses a comma decimal, and the
                          ' last cell is the slaughter date in dd-MM-yyyy form, read back below as
                          ' 15 December. The second line leaves its date empty.
                          lineasGrilla.Rows.Add(Nothing, 1, "A-101", "450,5", 1000, 450500, "", 0, 0, 0, 1, 4, "C1", 0, 0, "", "", "15-12-2026")
                          lineasGrilla.Rows.Add(Nothing, 1, "A-102", "430", 1000, 430000, "", 0, 0, 0, 2, 4, "C2", 0, 2, "", "", "")
                          ' The first condemnation row gets higado 3. It is read back after
                          ' reopening and checked in addFrigDeco.
                          C(Of DataGridView)(frm, "DgvDeco").Rows(0).Cells("higado").Value = 3
                          ' The click is posted instead of run directly. Saving opens the number
                          ' dialog modally, and a direct PerformClick would hold this step inside
                          ' that dialog, while the next step is the one that has to fill it in.
                          frm.BeginInvoke(Sub() C(Of Button)(frm, "BtnGrabar").PerformClick())
                      End Sub) _
                .Paso(Sub()
                          Dim numero = Pantalla.Ventana(Of FrmNumeroDoctoInv)()
                          ' The proposed number is captured before it is overwritten, to compare
                          ' it with siguiente.
                          propuesto = C(Of TextBox)(numero, "TxtNumDocto").Text
                          C(Of TextBox)(numero, "TxtNumDocto").Text = "7100"
                          ' Refused as already taken, which gives the first expected message. The
                          ' dialog stays open, so the same text box is reused for the retry.
                          C(Of Button)(numero, "BtnAceptar").PerformClick()
                          C(Of TextBox)(numero, "TxtNumDocto").Text = "7101"
                          C(Of Button)(numero, "BtnAceptar").PerformClick()
                      End Sub) _
                .Paso(Sub()
                          ' The editor is closed before reopening the movement from the list, so
                          ' the reopened form reads everything back from the database.
                          Pantalla.Ventana(Of FrmMovimiento)().Close()
                          Dim lista = Pantalla.Ventana(Of ayuMovimientos)()
                          C(Of TextBox)(lista, "TxtFicha").Text = "7101"
                          ' FILTRAR is called directly after setting the text, instead of relying
                          ' on a text-change event.
                          lista.FILTRAR()
                          Contextual(lista, "Editar")
                      End Sub) _
                .Paso(Sub()
                          Dim frm = Pantalla.Ventana(Of FrmMovimiento)()
                          comuna = C(Of ComboBox)(frm, "CmbComcte").Text
                          origen = C(Of ComboBox)(frm, "CmbOrigenPredioFeria").Text
                          Dim grilla = C(Of DataGridView)(frm, "DgvProceso")
                          ' Subtracts the grid's empty new-row placeholder at the bottom, so the
                          ' two saved lines count as 2.
                          lineas = grilla.Rows.Count - 1
                          higado = C(Of DataGridView)(frm, "DgvDeco").Rows(0).Cells("higado").Value
                          grilla.Rows(0).Cells("ColumnKgsInicial").Value = "455"
                          grilla.Rows.RemoveAt(1)
                          ' A plain click is enough here: saving an existing movement asks for no
                          ' number, and its notice is the third expected message.
                          C(Of Button)(frm, "BtnGrabar").PerformClick()
                      End Sub) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        ' Runs the application entry point with the chained steps above applied to its windows in
        ' order.
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal(siguiente.ToString, propuesto)
        ' The refusal comes first, then one save notice for the insert and one for the update, in
        ' that order.
        Assert.Equal({"Documento YA Existe", "Movimiento N° 7101 Grabado Correctamente", "Movimiento N° 7101 Grabado Correctamente"}, pantalla.Mensajes)
        ' Expected in mixed case while the farm row stores 'OSORNO', so this text comes from the
        ' commune list, not from the farm's city.
        Assert.Equal("Osorno", comuna)
        Assert.Equal("FUNDO EL ROBLE", origen)
        Assert.Equal(2, lineas)
        Assert.Equal(3L, CLng(higado))
        Assert.Equal(2L, CLng(BaseDatos.Valor("SELECT destino FROM addFrigMovAnimalEnc WHERE correlativo = 7101")))
        Assert.Equal(10301L, CLng(BaseDatos.Valor("SELECT comuna FROM addFrigMovAnimalEnc WHERE correlativo = 7101")))
        Assert.Equal(1, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM addFrigMovAnimalDetalle WHERE idcorrelativo = 7101")))
        ' 455 rather than 450,5 proves the second save updated the line in place.
        Assert.Equal(455D, CDec(BaseDatos.Valor("SELECT kgsinicial FROM addFrigMovAnimalDetalle WHERE idcorrelativo = 7101 AND linea = 1")))
        Assert.Equal(3L, CLng(BaseDatos.Valor("SELECT higado FROM addFrigDeco WHERE idcorrelativo = 7101")))
        Assert.Equal(#12/15/2026#, CDate(BaseDatos.Valor("SELECT fechafaena FROM addFrigMovAnimalDetalle WHERE idcorrelativo = 7101 AND linea = 1")))
    End Sub

    ''' <summary>
    ''' The list filters by name, destination, RUT and number; a second "Editar" of the movement
    ''' already open brings that window forward instead of opening another; "Eliminar" takes the
    ''' movement with its lines and condemnations (and does nothing in an empty list); Backspace on
    ''' the number column trims the number filter; a double click returns the number and closes.
    ''' </summary>
    <Fact>
    Public Sub LaListaFiltraEditaUnaVezEliminaYDevuelveElNumero()
        ' Movements 7150 and 7151 belong only to this test's range.
        Limpiar(7150, 7159)
        ' Both names share the ZZFILTRO prefix, so the name filter returns both movements.
        Cliente(76100150, "ZZFILTRO UNO")
        Cliente(76100151, "ZZFILTRO DOS")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut) VALUES (7150, 1, 76100150)")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut) VALUES (7151, 2, 76100151)")
        ' Only 7151 gets a line and a condemnation row, so deleting it can be checked in all three
        ' tables.
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal) VALUES (7151, 1, 1)")
        BaseDatos.Ejecutar("INSERT INTO addFrigDeco (idcorrelativo, bazo) VALUES (7151, 1)")
        Dim porNombre, porDestino, porRut As List(Of Long)
        Dim abiertas = 0, cerrada = False, ficha = ""
        ' Reset so that the final 7150 can only have come from the double click.
        retornointeger = 0
        Dim pantalla As New Pantalla
        ' One queued Yes answers the single confirmation. The messages assertion shows that the
        ' second Eliminar, on an empty list, asks nothing.
        pantalla.Respuestas.Enqueue(DialogResult.Yes)
        pantalla.Paso(Sub() Pantalla.Menu("Movimientos")) _
                .Paso(Sub()
                          Dim lista = Pantalla.Ventana(Of ayuMovimientos)()
                          C(Of TextBox)(lista, "TxtNombress").Text = "ZZFILTRO"
                          lista.FILTRAR()
                          porNombre = Correlativos(lista)
                          ' No FILTRAR call follows, so changing the destination combo refilters
                          ' by itself. Index 2 keeps only 7151, whose header has destino 2.
                          C(Of ComboBox)(lista, "CmbDestino").SelectedIndex = 2
                          porDestino = Correlativos(lista)
                          ' Name and destination are reset first, so the RUT filter alone decides
                          ' the rows.
                          C(Of ComboBox)(lista, "CmbDestino").SelectedIndex = 0
                          C(Of TextBox)(lista, "TxtNombress").Text = ""
                          C(Of TextBox)(lista, "TxtRut").Text = "76100150"
                          lista.FILTRAR()
                          porRut = Correlativos(lista)
                          C(Of TextBox)(lista, "TxtRut").Text = ""
                          C(Of TextBox)(lista, "TxtFicha").Text = "7151"
                          lista.FILTRAR()
                          Contextual(lista, "Editar")
                      End Sub) _
                .Paso(Sub() Contextual(Pantalla.Ventana(Of ayuMovimientos)(), "Editar")) _
                .Paso(Sub()
                          abiertas = Application.OpenForms.OfType(Of FrmMovimiento).Count
                          Pantalla.Ventana(Of FrmMovimiento)().Close()
                          Dim lista = Pantalla.Ventana(Of ayuMovimientos)()
                          ' Row 0 is 7151, the only row left by the number filter, and it is the
                          ' one deleted.
                          C(Of DataGridView)(lista, "dgvAyuda").CurrentCell = C(Of DataGridView)(lista, "dgvAyuda").Rows(0).Cells("correlativo")
                          Contextual(lista, "Eliminar")
                      End Sub) _
                .Paso(Sub()
                          Dim lista = Pantalla.Ventana(Of ayuMovimientos)()
                          C(Of TextBox)(lista, "TxtFicha").Text = "7150"
                          lista.FILTRAR()
                          ' A current cell in the number column is required for the Backspace to
                          ' act on the number filter.
                          C(Of DataGridView)(lista, "dgvAyuda").CurrentCell = C(Of DataGridView)(lista, "dgvAyuda").Rows(0).Cells("correlativo")
                          Tecla(lista, Chr(8))
                          ' Backspace trimmed "7150" to "715".
                          ficha = C(Of TextBox)(lista, "TxtFicha").Text
                          lista.FILTRAR()
                          ' The messages assertion shows that after this key the following
                          ' Eliminar asks no confirmation and deletes nothing.
                          Tecla(lista, "1"c)
                          Contextual(lista, "Eliminar")
                          C(Of TextBox)(lista, "TxtFicha").Text = "7150"
                          lista.FILTRAR()
                          ' The double click is on the name column, yet the movement number is
                          ' what is returned in retornointeger.
                          DobleClic(lista, "nomcte")
                      End Sub) _
                .Paso(Sub()
                          ' The check relies on Ventana returning Nothing once the list has closed
                          ' itself after the double click.
                          cerrada = Pantalla.Ventana(Of ayuMovimientos)() Is Nothing
                          Pantalla.Ventana(Of FrmMenu)().Close()
                      End Sub)
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal({7151L, 7150L}, porNombre)
        Assert.Equal({7151L}, porDestino)
        Assert.Equal({7150L}, porRut)
        Assert.Equal(1, abiertas)
        Assert.Equal("715", ficha)
        Assert.Equal({"¿Esta Seguro?", "Registros eliminados Correctamente"}, pantalla.Mensajes)
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM addFrigMovAnimalEnc WHERE correlativo = 7151")))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM addFrigMovAnimalDetalle WHERE idcorrelativo = 7151")))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM addFrigDeco WHERE idcorrelativo = 7151")))
        Assert.Equal(7150, retornointeger)
        Assert.True(cerrada)
    End Sub

    ''' <summary>
    ''' A farm added in "Predios" is stored after the existing one, and one with no commune under
    ''' commune 0 (NO DEFINIDA); a fair removed with "Eliminar" in
    ''' "Ferias" leaves the other fair alone, still in its line 2.
    ''' </summary>
    <Fact>
    Public Sub UnPredioSeAgregaYUnaFeriaSeElimina()
        ' The whole table is cleared, because the assertions depend on exact line numbers for both
        ' types.
        BaseDatos.Ejecutar("DELETE FROM addFrigPrediosFerias")
        BaseDatos.Ejecutar("INSERT INTO addFrigPrediosFerias (tipo, linea, codigo, descripcion, comuna, ciudad) VALUES (1, 1, 720, 'FUNDO UNO', 10301, 'OSORNO')")
        BaseDatos.Ejecutar("INSERT INTO addFrigPrediosFerias (tipo, linea, codigo, descripcion, comuna, ciudad) VALUES (2, 1, 801, 'FERIA OSORNO', 10301, 'OSORNO')")
        BaseDatos.Ejecutar("INSERT INTO addFrigPrediosFerias (tipo, linea, codigo, descripcion, comuna, ciudad) VALUES (2, 2, 802, 'FERIA TEMUCO', 9101, 'TEMUCO')")
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() Pantalla.Menu("Predios")) _
                .Paso(Sub()
                          Dim predios = Pantalla.Ventana(Of FrmPrediosFerias)()
                          ' A farm with code 721, commune 9101 in both commune columns, and a
                          ' city. The next row leaves commune and city empty, and the assertions
                          ' expect it stored with commune 0.
                          C(Of DataGridView)(predios, "dgvAyuda").Rows.Add(721, "FUNDO DOS", 9101, 9101, "TEMUCO")
                          C(Of DataGridView)(predios, "dgvAyuda").Rows.Add(722, "FUNDO TRES", "", "", "")
                          C(Of Button)(predios, "BtnEliminar").PerformClick()
                          predios.Close()
                      End Sub) _
                .Paso(Sub() Pantalla.Menu("Ferias")) _
                .Paso(Sub()
                          Dim ferias = Pantalla.Ventana(Of FrmPrediosFerias)()
                          C(Of DataGridView)(ferias, "dgvAyuda").CurrentCell = C(Of DataGridView)(ferias, "dgvAyuda").Rows(0).Cells(1)
                          Contextual(ferias, "Eliminar")
                          ' Stores the grid after the removal, which gives the second save notice.
                          C(Of Button)(ferias, "BtnEliminar").PerformClick()
                          ferias.Close()
                      End Sub) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal({"Datos Grabados Correctamente", "Datos Grabados Correctamente"}, pantalla.Mensajes)
        Assert.Equal("FUNDO DOS", BaseDatos.Valor("SELECT descripcion FROM addFrigPrediosFerias WHERE tipo = 1 AND linea = 2 AND codigo = 721 AND comuna = 9101"))
        Assert.Equal("FUNDO TRES", BaseDatos.Valor("SELECT descripcion FROM addFrigPrediosFerias WHERE tipo = 1 AND linea = 3 AND codigo = 722 AND comuna = 0"))
        Assert.Equal(1, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM addFrigPrediosFerias WHERE tipo = 2")))
        Assert.Equal(802, CInt(BaseDatos.Valor("SELECT codigo FROM addFrigPrediosFerias WHERE tipo = 2 AND linea = 2")))
    End Sub

    ''' <summary>
    ''' In "Predios" each farm keeps its line: one edited after the grid sorts by code is no duplicate
    ''' of itself, a save of a filtered grid (with a new farm with no city) leaves the other farms, and
    ''' a duplicate code still blocks the save after another row is edited.
    ''' </summary>
    <Fact>
    Public Sub LosPrediosGuardanSuLineaConFiltroYOrden()
        BaseDatos.Ejecutar("DELETE FROM addFrigPrediosFerias WHERE tipo = 1")
        BaseDatos.Ejecutar("INSERT INTO addFrigPrediosFerias (tipo, linea, codigo, descripcion, comuna, ciudad) VALUES (1, 1, 742, 'FUNDO B', 0, '')")
        BaseDatos.Ejecutar("INSERT INTO addFrigPrediosFerias (tipo, linea, codigo, descripcion, comuna, ciudad) VALUES (1, 2, 741, 'FUNDO A', 0, '')")
        BaseDatos.Ejecutar("INSERT INTO addFrigPrediosFerias (tipo, linea, codigo, descripcion, comuna, ciudad) VALUES (1, 3, 743, 'FUNDO C', 0, '')")
        Dim pantalla As New Pantalla
        ' Edits through BeginEdit, the editing control and EndEdit, so the grid's own edit-commit
        ' handlers run as they would for a user. Setting Cell.Value directly would skip them.
        Dim editar = Sub(fila As Integer, columna As Integer, valor As Object)
                         Dim grilla = C(Of DataGridView)(Pantalla.Ventana(Of FrmPrediosFerias)(), "dgvAyuda")
                         grilla.CurrentCell = grilla.Rows(fila).Cells(columna)
                         grilla.BeginEdit(True)
                         grilla.EditingControl.Text = valor
                         grilla.EndEdit()
                     End Sub
        pantalla.Paso(Sub() Pantalla.Menu("Predios")) _
                .Paso(Sub()
                          editar(0, 1, "FUNDO A2")
                          C(Of Button)(Pantalla.Ventana(Of FrmPrediosFerias)(), "BtnEliminar").PerformClick()
                      End Sub) _
                .Paso(Sub()
                          Dim predios = Pantalla.Ventana(Of FrmPrediosFerias)()
                          ' Filters to FUNDO C. The edit, the new farm D and the save then act on
                          ' a partial grid, and farms A and B must survive the save.
                          C(Of TextBox)(predios, "TxtbusDescripcion").Text = "FUNDO C"
                          C(Of Button)(predios, "BtnNuevo").PerformClick()
                          editar(0, 1, "FUNDO C2")
                          C(Of DataGridView)(predios, "dgvAyuda").Rows.Add(744, "FUNDO D")
                          C(Of Button)(predios, "BtnEliminar").PerformClick()
                      End Sub) _
                .Paso(Sub()
                          Dim predios = Pantalla.Ventana(Of FrmPrediosFerias)()
                          C(Of TextBox)(predios, "TxtbusDescripcion").Text = ""
                          C(Of Button)(predios, "BtnNuevo").PerformClick()
                          editar(1, 0, "741")
                          editar(3, 1, "FUNDO D2")
                          C(Of Button)(predios, "BtnEliminar").PerformClick()
                      End Sub) _
                .Paso(Sub() Pantalla.Ventana(Of FrmPrediosFerias)().Close()) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal({"Datos Grabados Correctamente", "Datos Grabados Correctamente", "Compruebe Errores", "¿Desea Guardar Cambios?"}, pantalla.Mensajes)
        Dim guardados = Enumerable.Range(1, 4).Select(Function(l) CStr(BaseDatos.Valor("SELECT CONVERT(varchar, codigo) + ' ' + descripcion FROM addFrigPrediosFerias WHERE tipo = 1 AND linea = @p0", l))).ToArray()
        Assert.Equal({"742 FUNDO B", "741 FUNDO A2", "743 FUNDO C2", "744 FUNDO D"}, guardados)
        Assert.Equal(4, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM addFrigPrediosFerias WHERE tipo = 1")))
    End Sub

    ''' <summary>
    ''' Two free animals of a movement go into a new slaughter order numbered after the last one; once
    ''' one is weighed it drops out of the order's pending animals; the order is found in the list,
    ''' which returns its number, and can be deleted.
    ''' </summary>
    <Fact>
    Public Sub UnaOrdenDeFaenaSeArmaSePesaYSeEncuentraEnLaLista()
        Limpiar(7170, 7179)
        ' Two animals of type 5 with no internal code, order number 0 and no weights, so both are
        ' free.
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut) VALUES (7170, 1, 76100100)")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, codigointerno, numeroFaena, kgsizquierdo, kgsderecho) VALUES (7170, 1, 5, '', 0, 0, 0)")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, codigointerno, numeroFaena, kgsizquierdo, kgsderecho) VALUES (7170, 2, 5, '', 0, 0, 0)")
        ' ISNULL covers an empty order table, giving 1 for the first order.
        Dim siguiente = CInt(BaseDatos.Valor("SELECT ISNULL(MAX(numeroOrden), 0) FROM addFrigOrdenFaenamiento")) + 1
        Dim orden As New ClsDetalleMovAnimal(StrCon)
        ' The class shows its errors in message boxes, which the screen helper answers and notes.
        Dim calculo As New Pantalla
        ' Runs the class calls under the screen helper instead of the full app, so any message box
        ' is captured. The Empty assertion after it shows none was shown.
        calculo.Ejecutar(Sub()
                          Assert.Equal(siguiente, orden.ObtenerCorrelativoOrden())
                          ' DataTable.Select filters the returned rows to this movement, leaving
                          ' out other movements' free animals.
                          Assert.Equal(2, orden.LeerDetalleFaenamiento(5).Select("idcorrelativo = 7170").Length)
                          orden.NumeroOrden = siguiente
                          orden.FechaOrden = "14-12-2026"
                          orden.Loging = login_id
                          Assert.True(orden.GuardarOrdenFaena(True))
                          ' ID and Linea pick the animal. Each update stores its internal code and
                          ' the new order number.
                          For linea = 1 To 2
                              orden.ID = 7170
                              orden.Linea = linea
                              orden.CodigoInterno = "OF-" & linea
                              orden.NumeroFaena = siguiente
                              Assert.True(orden.ActualizarOrdenFaena())
                          Next
                          ' With the order number given, both animals are still listed, now as
                          ' members of the order.
                          Assert.Equal(2, orden.LeerDetalleFaenamiento(5, siguiente).Select("idcorrelativo = 7170").Length)
                          Assert.Equal(2, orden.LeerDetalleOrdenFaena().Select("idcorrelativo = 7170").Length)
                          orden.CodigoInterno = "OF-1"
                          ' The left weight uses a comma and the right one a dot. The stored total
                          ' 238.8 = 120.5 + 118.3 shows both were read as decimals.
                          orden.KgsIzquierdo = "120,5"
                          orden.KgsDerecho = "118.3"
                          Assert.True(orden.GrabarPesaje())
                          ' Only OF-2 is still pending after OF-1 is weighed.
                          Assert.Equal({"OF-2"}, orden.LeerDetalleOrdenFaena().Select("idcorrelativo = 7170").Select(Function(r) CStr(r("codigointerno"))))
                          Assert.Equal(238.8D, CDec(BaseDatos.Valor("SELECT kgstotal FROM addFrigMovAnimalDetalle WHERE idcorrelativo = 7170 AND linea = 1")))
                         End Sub)
        Assert.Empty(calculo.Mensajes)

        ' Reset so the double click below is what sets the expected order number.
        retornointeger = 0
        Dim eliminada = False
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() Pantalla.Menu("Órdenes de Faena")) _
                .Paso(Sub()
                          Dim lista = Pantalla.Ventana(Of ayuOrdenFaena)()
                          C(Of TextBox)(lista, "TxbNumeroOrden").Text = siguiente.ToString
                          lista.FILTRAR()
                          DobleClic(lista, "numeroOrden")
                      End Sub) _
                .Paso(Sub()
                          ' Uses the same object, whose NumeroOrden is still siguiente, while the
                          ' list window is open.
                          eliminada = orden.EliminarOrdenFaena()
                          Pantalla.Ventana(Of FrmMenu)().Close()
                      End Sub)
        pantalla.Ejecutar(AddressOf MdlVariables.Main)
        Assert.Equal(siguiente, retornointeger)
        Assert.True(eliminada)
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM addFrigOrdenFaenamiento WHERE numeroOrden = @p0", siguiente)))
    End Sub

    ''' <summary>
    ''' From the order list, "Nuevo" makes an order of two of a movement's three free sheep, each with
    ''' its code; "Editar" reopens it and the animal unticked leaves it; "Eliminar" frees its animals
    ''' and deletes the order. The list shows each change, and a key typed in the empty list is ignored.
    ''' </summary>
    <Fact>
    Public Sub UnaOrdenDeFaenaSeCreaSeEditaYSeEliminaDesdeLaLista()
        Limpiar(7190, 7199)
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut) VALUES (7190, 1, 76100100)")
        ' Three free animals of type 4, with no code and order 0.
        For linea = 1 To 3
            BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, codigointerno, numeroFaena) VALUES (7190, @p0, 4, '', 0)", linea)
        Next
        Dim pantalla As New Pantalla
        Dim animales = Function() Enumerable.Range(1, 3).Select(Function(l) CStr(BaseDatos.Valor("SELECT CONVERT(varchar, numeroFaena) + ' ' + codigointerno FROM addFrigMovAnimalDetalle WHERE idcorrelativo = 7190 AND linea = @p0", l))).ToArray()
        ' Matches grid rows by movement and line, because the grid can also list other movements'
        ' animals and its order is not fixed.
        Dim marcar = Sub(linea As Integer, marcado As Boolean, codigo As String)
                         For Each fila As DataGridViewRow In C(Of DataGridView)(Pantalla.Ventana(Of FrmOrdenFaena)(), "DgvAnimales").Rows
                             If CLng(fila.Cells("ColumnCorrelativo").Value) = 7190 AndAlso CInt(fila.Cells("ColumnLinea").Value) = linea Then
                                 fila.Cells("ColumnCheck").Value = marcado
                                 fila.Cells("ColumnCodigoInterno").Value = codigo
                             End If
                         Next
                     End Sub
        Dim numero = "", creada As String() = {}, editada As String() = {}, enLista As New List(Of Integer)
        ' One answer per message box, in the asserted order: OK for each save notice, then Yes for
        ' the delete confirmation.
        pantalla.Respuestas.Enqueue(DialogResult.OK)
        pantalla.Respuestas.Enqueue(DialogResult.OK)
        pantalla.Respuestas.Enqueue(DialogResult.Yes)
        pantalla.Paso(Sub() Pantalla.Menu("Órdenes de Faena")) _
                .Paso(Sub() Contextual(Pantalla.Ventana(Of ayuOrdenFaena)(), "Nuevo")) _
                .Paso(Sub()
                          Dim editor = Pantalla.Ventana(Of FrmOrdenFaena)()
                          ' The number proposed by the editor is read here and used to build every
                          ' expected string.
                          numero = C(Of TextBox)(editor, "TxtNumeroOrden").Text
                          ' Choosing type 4 is what makes the editor list these animals.
                          C(Of ComboBox)(editor, "CmbTipoAnimal").SelectedValue = 4
                          marcar(1, True, "OV-1")
                          marcar(2, True, "OV-2")
                          C(Of Button)(editor, "BtnGrabar").PerformClick()
                      End Sub) _
                .Paso(Sub()
                          creada = animales()
                          Dim lista = Pantalla.Ventana(Of ayuOrdenFaena)()
                          C(Of TextBox)(lista, "TxbNumeroOrden").Text = numero
                          lista.FILTRAR()
                          ' The first count, expected to be 1: the new order appears in the list.
                          enLista.Add(C(Of DataGridView)(lista, "dgvAyuda").RowCount)
                          C(Of DataGridView)(lista, "dgvAyuda").CurrentCell = C(Of DataGridView)(lista, "dgvAyuda").Rows(0).Cells("numeroOrden")
                          Contextual(lista, "Editar")
                      End Sub) _
                .Paso(Sub()
                          ' Unticked while its code is left as "OV-2". After saving, the line
                          ' reads "0 ", so leaving the order clears both its order number and its
                          ' code.
                          marcar(2, False, "OV-2")
                          C(Of Button)(Pantalla.Ventana(Of FrmOrdenFaena)(), "BtnGrabar").PerformClick()
                      End Sub) _
                .Paso(Sub()
                          editada = animales()
                          Contextual(Pantalla.Ventana(Of ayuOrdenFaena)(), "Eliminar")
                          enLista.Add(C(Of DataGridView)(Pantalla.Ventana(Of ayuOrdenFaena)(), "dgvAyuda").RowCount)
                          ' A key typed into the now empty list must not fail.
                          Tecla(Pantalla.Ventana(Of ayuOrdenFaena)(), "1"c)
                          Pantalla.Ventana(Of FrmMenu)().Close()
                      End Sub)
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal({numero & " OV-1", numero & " OV-2", "0 "}, creada)
        Assert.Equal({numero & " OV-1", "0 ", "0 "}, editada)
        Assert.Equal({1, 0}, enLista)
        Assert.Equal({"Orden N° " & numero & " Grabada Correctamente", "Orden N° " & numero & " Grabada Correctamente", "¿Esta Seguro?"}, pantalla.Mensajes)
        ' The order header is gone as well as the animals' links to it.
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM addFrigOrdenFaenamiento WHERE numeroOrden = @p0", CInt(numero))))
        Assert.Equal({"0 ", "0 ", "0 "}, animales())
    End Sub

    ''' <summary>
    ''' VerificarFacturas clears the left-side document of this movement's lines whose invoice does
    ''' not exist, and touches neither the lines whose invoice exists nor other movements.
    ''' </summary>
    <Fact>
    Public Sub VerificarFacturasLiberaSoloLasLineasDelMovimientoSinFactura()
        Limpiar(7180, 7189)
        BaseDatos.Ejecutar("DELETE FROM venEncabezado WHERE codsii = 33 AND numinv BETWEEN 7180 AND 7189")
        BaseDatos.Ejecutar("INSERT INTO venEncabezado (grudoc, coddoc, numinv, codsii) VALUES (10, 33, 7181, 33)")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipodocizquierdo, docizquierdo) VALUES (7180, 1, 33, 7181)")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipodocizquierdo, docizquierdo) VALUES (7180, 2, 33, 7182)")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipodocizquierdo, docizquierdo) VALUES (7183, 1, 33, 7182)")
        Dim movimiento As New ClsEncabezado(StrCon)
        movimiento.correlativo = "7180"
        Dim pantalla As New Pantalla
        ' Run under the screen helper so any message box would be noted. The Empty assertion shows
        ' none appeared.
        pantalla.Ejecutar(Sub() movimiento.VerificarFacturas(0, 0, 0, 0))
        Assert.Empty(pantalla.Mensajes)
        Dim documento = Function(id As Integer, linea As Integer) CLng(BaseDatos.Valor("SELECT docizquierdo FROM addFrigMovAnimalDetalle WHERE idcorrelativo = @p0 AND linea = @p1", id, linea))
        Assert.Equal({7181L, 0L, 7182L}, {documento(7180, 1), documento(7180, 2), documento(7183, 1)})
    End Sub

    ''' <summary>
    ''' A new header saved under a number another user took meanwhile reports the failed insert
    ''' each time, and saving it again leaves that user's movement as it was.
    ''' </summary>
    <Fact>
    Public Sub GrabarUnMovimientoConNumeroEnUsoFallaSinTocarElOtro()
        Limpiar(7190, 7190)
        ' Stands for the movement another user already saved under 7190.
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, rut) VALUES (7190, 11111111)")
        Dim movimiento As New ClsEncabezado(StrCon) With {.correlativo = "7190", .rutcte = "22222222", .fecdoc = "14-12-2026"}
        Dim grabados As New List(Of Boolean)
        Dim pantalla As New Pantalla
        pantalla.Ejecutar(Sub()
                              ' Both calls return False, so the second save does not turn the
                              ' failed insert into an update of the existing row.
                              grabados.Add(movimiento.Grabar())
                              grabados.Add(movimiento.Grabar())
                          End Sub)
        Assert.Equal({False, False}, grabados)
        ' The other user's RUT is unchanged after both attempts.
        Assert.Equal(11111111L, CLng(BaseDatos.Valor("SELECT rut FROM addFrigMovAnimalEnc WHERE correlativo = 7190")))
    End Sub

End Class
