Imports Addon_Frigorifico

''' <summary>
''' The master-data and price-list classes as their callers use them: save, read back, change,
''' delete, and the rule each carries. Codes 91xx (and MAE*) belong to these tests.
''' </summary>
Public Class MaestrosTests

    ''' <summary>Runs the calls with the program's settings; no call may show an error.</summary>
    Private Shared Sub Correr(accion As Action)
        Dim pantalla As New Pantalla
        pantalla.Paso(accion)
        ' Iniciar is run instead of Main because the calls need StrCon and login_id set, and the
        ' steps given here open no window of their own.
        pantalla.Ejecutar(AddressOf MdlVariables.Iniciar)
        ' Each message box shown during the step lands in Mensajes, so an empty list means no
        ' save, read or delete reported an error.
        Assert.Empty(pantalla.Mensajes)
    End Sub

    <Fact>
    Public Sub CentroDeCostoSeGrabaLeeYCambia()
        ' Code 9101 is removed first, so the first Grabar meets no row, while the second meets the
        ' saved one and must change it.
        BaseDatos.Ejecutar("DELETE FROM CentroCosto WHERE codcen = 9101")
        Correr(Sub()
                   Assert.True(New CenCosto(StrCon) With {.codcen = "9101", .nomcen = "Desposte", .coment = "Sala 2"}.Grabar())
                   Dim leido As New CenCosto(StrCon) With {.codcen = "9101"}
                   Assert.True(leido.Leer())
                   Assert.Equal({"Desposte", "Sala 2"}, {leido.nomcen, leido.coment})
                   leido.nomcen = "Cámara"
                   leido.Grabar()
                   Dim otro As New CenCosto(StrCon) With {.codcen = "9101"}
                   Assert.True(otro.Leer())
                   Assert.Equal("Cámara", otro.nomcen)
                   ' Each read gives its connection back, so reads keep working past the pool's size.
                   For i = 1 To 400
                       ' 400 is four times SqlClient's default Max Pool Size of 100, so a
                       ' connection kept open by each Leer would exhaust the pool and make a later
                       ' read time out.
                       Assert.True(New CenCosto(StrCon) With {.codcen = "9101"}.Leer())
                   Next
               End Sub)
    End Sub

    ''' <summary>A family an article belongs to is reported as used; one without articles is not.</summary>
    <Fact>
    Public Sub FamiliaSeGrabaLeePorNombreSeUsaYSeBorra()
        BaseDatos.Ejecutar("DELETE FROM InvFamilia WHERE codfam = 'F91'")
        ' The test article is cleared too, so FamEnUso starts False; the article inserted later
        ' stays until the next run removes it here.
        BaseDatos.Ejecutar("DELETE FROM InvArticulos WHERE codbus = 'MAE91'")
        Correr(Sub()
                   Assert.True(New Familias(StrCon) With {.codfam = "F91", .nomfam = "Vacunos 91", .facturable = 1, .exento = 1, .MateriaPrima = 1}.Grabar())
                   ' Only the name is set, so Leer must find the family by nomfam and fill codfam
                   ' from the row.
                   Dim porNombre As New Familias(StrCon) With {.nomfam = "Vacunos 91"}
                   Assert.True(porNombre.Leer())
                   ' ProdTerminado was never set and reads back 0; the flags go through CStr so
                   ' they share one string array with codfam.
                   Assert.Equal({"F91", "1", "1", "0"}, {porNombre.codfam, CStr(porNombre.exento), CStr(porNombre.MateriaPrima), CStr(porNombre.ProdTerminado)})
                   porNombre.exento = 0
                   porNombre.Grabar()
                   Dim familia As New Familias(StrCon) With {.codfam = "F91"}
                   Assert.True(familia.Leer())
                   Assert.Equal(0L, familia.exento)
                   Assert.False(familia.FamEnUso())
                   ' The article is written straight to InvArticulos with codfam F91, and that row
                   ' is what turns FamEnUso to True.
                   BaseDatos.Ejecutar("INSERT INTO InvArticulos (codbus, codfam, nomart) VALUES ('MAE91', 'F91', 'Novillo')")
                   Assert.True(familia.FamEnUso())
                   ' Borrar still succeeds while that article names the family, so being in use
                   ' does not block the delete.
                   Assert.True(familia.Borrar())
                   Assert.False(New Familias(StrCon) With {.codfam = "F91"}.Leer())
               End Sub)
    End Sub

    ''' <summary>A new payment term stores its days through the "0" prefix (30 is kept as 30).</summary>
    <Fact>
    Public Sub FormaDePagoSeGrabaLeeCambiaYBorra()
        BaseDatos.Ejecutar("DELETE FROM CondicionPago WHERE codpag = 9101")
        Correr(Sub()
                   ' fecing and fecmod are given as day-month-year text, and loging and logmod as
                   ' the running login_id.
                   Assert.True(New FormaPago(StrCon) With {.codpag = "9101", .nompag = "Crédito 30", .candia = "30", .tippag = "1", .coment = "", .loging = login_id, .fecing = "14-12-2026", .logmod = login_id, .fecmod = "14-12-2026"}.Grabar())
                   Dim leida As New FormaPago(StrCon) With {.codpag = "9101"}
                   Assert.True(leida.Leer())
                   Assert.Equal({"Crédito 30", "30", "1"}, {leida.nompag, leida.candia, leida.tippag})
                   ' Converting the stored date under the run's culture must give 14 December, so
                   ' day and month are not swapped between saving and reading.
                   Assert.Equal(#12/14/2026#, CDate(leida.fecing))
                   leida.candia = "45"
                   leida.Grabar()
                   Dim otra As New FormaPago(StrCon) With {.codpag = "9101"}
                   Assert.True(otra.Leer())
                   Assert.Equal("45", otra.candia)
                   Assert.True(otra.Borrar())
                   Assert.False(New FormaPago(StrCon) With {.codpag = "9101"}.Leer())
               End Sub)
    End Sub

    ''' <summary>A parity saved for a date is read for that date, and saving it again changes only that date.</summary>
    <Fact>
    Public Sub MonedaYSuParidadPorFecha()
        BaseDatos.Ejecutar("DELETE FROM conParidades WHERE codmon = 91")
        ' Parities and currency 91 are both cleared, so the first two GrabarParidad calls insert,
        ' and the call for 1 December after Leer meets an existing row.
        BaseDatos.Ejecutar("DELETE FROM conMonedas WHERE codmon = 91")
        Correr(Sub()
                   Assert.True(New Monedas(StrCon) With {.codmon = "91", .nommon = "Euro", .sigmon = "€", .mandec = "S"}.Grabar())
                   Dim moneda As New Monedas(StrCon) With {.codmon = "91"}
                   Assert.True(moneda.Leer())
                   Assert.Equal({"Euro", "€", "S"}, {moneda.nommon, moneda.sigmon, moneda.mandec})
                   moneda.nommon = "Euros"
                   moneda.Grabar()
                   Assert.Equal("Euros", BaseDatos.Valor("SELECT nommon FROM conMonedas WHERE codmon = 91"))

                   Assert.True(New Monedas(StrCon) With {.codmon = "91", .fecpar = "01-12-2026", .monpar = "1010.5"}.GrabarParidad())
                   Assert.True(New Monedas(StrCon) With {.codmon = "91", .fecpar = "02-12-2026", .monpar = "1020"}.GrabarParidad())
                   ' fecpar and monpar are set before Leer, and the later asserts show Leer leaves
                   ' them: 1015 replaces 1010.5 for 1 December and is saved again for 3 December,
                   ' while 2 December keeps 1020.
                   Dim leida As New Monedas(StrCon) With {.codmon = "91", .fecpar = "01-12-2026", .monpar = "1015"}
                   Assert.True(leida.Leer())
                   Assert.True(leida.GrabarParidad())
                   leida.fecpar = "03-12-2026"
                   Assert.True(leida.GrabarParidad())
               End Sub)
        Assert.Equal(1015D, CDec(BaseDatos.Valor("SELECT monpar FROM conParidades WHERE codmon = 91 AND fecpar = @p0", #12/3/2026#)))
        Assert.Equal(1015D, CDec(BaseDatos.Valor("SELECT monpar FROM conParidades WHERE codmon = 91 AND fecpar = @p0", #12/1/2026#)))
        Assert.Equal(1020D, CDec(BaseDatos.Valor("SELECT monpar FROM conParidades WHERE codmon = 91 AND fecpar = @p0", #12/2/2026#)))
        ' Saving over an existing date also writes the running login_id into logmod.
        Assert.Equal(login_id, BaseDatos.Valor("SELECT logmod FROM conParidades WHERE codmon = 91 AND fecpar = @p0", #12/1/2026#))
    End Sub

    ''' <summary>
    ''' A business unit's use counts the sales, quote and inventory documents that name it; once
    ''' deleted, saving it again stores it anew.
    ''' </summary>
    <Fact>
    Public Sub UnidadDeNegocioSeGrabaLeeCuentaSuUsoYSeBorra()
        BaseDatos.Ejecutar("DELETE FROM conUnidadNegocio WHERE idUniNeg = 91")
        ' Sales, inventory and quote documents numbered 9101 are cleared, so Uso starts with
        ' nothing naming unit 91.
        BaseDatos.Ejecutar("DELETE FROM venEncabezado WHERE numinv = 9101")
        BaseDatos.Ejecutar("DELETE FROM invEncabezado WHERE numinv = 9101")
        BaseDatos.Ejecutar("DELETE FROM CotNotaPedido_Detalle WHERE numdoc = 9101")
        BaseDatos.Ejecutar("DELETE FROM CotNotaPedido WHERE numdoc = 9101")
        Correr(Sub()
                   ' The unit's code and name travel through codcen and nomcen, while the table
                   ' keeps them as idUniNeg and descripcion, as the direct query below shows.
                   Assert.True(New UniNeg(StrCon) With {.codcen = "91", .nomcen = "Cecinas", .coment = "Planta 2"}.Grabar())
                   Dim unidad As New UniNeg(StrCon) With {.codcen = "91"}
                   Assert.True(unidad.Leer())
                   Assert.Equal({"Cecinas", "Planta 2"}, {unidad.nomcen, unidad.coment})
                   unidad.nomcen = "Cecinería"
                   unidad.Grabar()
                   Assert.Equal("Cecinería", BaseDatos.Valor("SELECT descripcion FROM conUnidadNegocio WHERE idUniNeg = 91"))
                   ' With no document naming the unit, Uso returns an empty string rather than
                   ' Nothing.
                   Assert.Equal("", unidad.Uso())
                   BaseDatos.Ejecutar("INSERT INTO venEncabezado (grudoc, coddoc, numinv, codcen) VALUES (10, 1, 9101, 91)")
                   ' Each system in use adds one line made of "* ", the system's name and vbCrLf.
                   Assert.Equal("* Sistema de Ventas" & vbCrLf, unidad.Uso())
                   BaseDatos.Ejecutar("INSERT INTO invEncabezado (coddoc, numinv, codcen) VALUES (1, 9101, 91)")
                   ' The quote is written as a detail and a header, with the detail carrying
                   ' codcen; Uso then lists sales, quotes and inventory in that order, even though
                   ' inventory was inserted before the quote.
                   BaseDatos.Ejecutar("INSERT INTO CotNotaPedido_Detalle (coddoc, numdoc, numlin, codcen) VALUES (1, 9101, 1, 91)")
                   BaseDatos.Ejecutar("INSERT INTO CotNotaPedido (coddoc, numdoc) VALUES (1, 9101)")
                   Assert.Equal("* Sistema de Ventas" & vbCrLf & "* Cotizaciones" & vbCrLf & "* Sistema de Inventario" & vbCrLf, unidad.Uso())
                   Assert.True(unidad.Borrar())
                   Assert.False(New UniNeg(StrCon) With {.codcen = "91"}.Leer())
                   ' The same instance keeps its fields after Borrar, so its Grabar writes the
                   ' unit again under code 91.
                   unidad.Grabar()
                   Assert.True(New UniNeg(StrCon) With {.codcen = "91"}.Leer())
               End Sub)
        ' The test documents are removed again after the run so that none numbered 9101 outlives
        ' it; unit 91 itself is left in place.
        BaseDatos.Ejecutar("DELETE FROM venEncabezado WHERE numinv = 9101")
        BaseDatos.Ejecutar("DELETE FROM invEncabezado WHERE numinv = 9101")
        BaseDatos.Ejecutar("DELETE FROM CotNotaPedido_Detalle WHERE numdoc = 9101")
        BaseDatos.Ejecutar("DELETE FROM CotNotaPedido WHERE numdoc = 9101")
    End Sub

    <Fact>
    Public Sub ImpuestoSeGrabaLeeCambiaYBorra()
        BaseDatos.Ejecutar("DELETE FROM VenImpuestos WHERE codigo = 91")
        Correr(Sub()
                   ' valor is text with a comma decimal; it is stored and read back unchanged, and
                   ' CDbl under the run's culture reads it as 20.5.
                   Assert.True(New ClsImpuestos(StrCon) With {.codigo = "91", .descripcion = "ILA vinos", .valor = "20,5"}.Grabar())
                   Dim impuesto As New ClsImpuestos(StrCon) With {.codigo = "91"}
                   Assert.True(impuesto.Leer())
                   Assert.Equal({"ILA vinos", "20,5"}, {impuesto.descripcion, impuesto.valor})
                   Assert.Equal(20.5, CDbl(impuesto.valor))
                   impuesto.valor = "31,5"
                   impuesto.Grabar()
                   Dim otro As New ClsImpuestos(StrCon) With {.codigo = "91"}
                   Assert.True(otro.Leer())
                   Assert.Equal("31,5", otro.valor)
                   Assert.True(otro.Borrar())
                   Assert.False(New ClsImpuestos(StrCon) With {.codigo = "91"}.Leer())
               End Sub)
    End Sub

    <Fact>
    Public Sub LocalSeGrabaEnMayusculasLeeYCambia()
        BaseDatos.Ejecutar("DELETE FROM Locales WHERE codloc = 91")
        Correr(Sub()
                   ' The code carries a leading space, yet reading with "91" finds the row; the
                   ' name and manager come back in upper case as "LOCAL CENTRO" and "PEDRO".
                   Assert.True(New Cls_Locales(StrCon) With {.codloc = " 91", .nomloc = "Local centro", .encargado = "pedro"}.Grabar())
                   Dim local As New Cls_Locales(StrCon) With {.codloc = "91"}
                   Assert.True(local.Leer())
                   Assert.Equal({"LOCAL CENTRO", "PEDRO"}, {local.nomloc, local.encargado})
                   local.nomloc = "Local norte"
                   local.Grabar()
                   Dim otro As New Cls_Locales(StrCon) With {.codloc = "91"}
                   Assert.True(otro.Leer())
                   Assert.Equal("LOCAL NORTE", otro.nomloc)
                   ' No local 92 is inserted or cleared here, so Leer returning False relies on
                   ' that code being absent from Locales.
                   Assert.False(New Cls_Locales(StrCon) With {.codloc = "92"}.Leer())
               End Sub)
    End Sub

    ''' <summary>A user saved in the company catalog is read back from the shared one.</summary>
    <Fact>
    Public Sub UsuarioSeGrabaLeeCambiaYDemo()
        BaseDatos.Ejecutar("DELETE FROM Usuarios WHERE login = 'MAE91'")
        ' Both tables are cleared for this login, since CreaTabla below writes the AutSistemas row
        ' that is counted at the end.
        BaseDatos.Ejecutar("DELETE FROM AutSistemas WHERE login = 'MAE91'")
        Correr(Sub()
                   ' The count is taken first, so the asserts are relative to whatever other users
                   ' the catalog already holds.
                   Dim antes = New Usuario(StrCon).ContarUsuarios()
                   Assert.True(New Usuario(StrCon) With {.login = "MAE91", .nombre = "Ana", .clave = "x1", .cargo = "Romana"}.Grabar())
                   Dim leido As New Usuario(StrCon) With {.login = "MAE91"}
                   Assert.True(leido.Leer())
                   Assert.Equal({"Ana", "x1", "Romana"}, {leido.nombre, leido.clave, leido.cargo})
                   leido.clave = "y2"
                   leido.cargo = "Jefa de romana"
                   leido.Grabar()
                   Dim otro As New Usuario(StrCon) With {.login = "MAE91"}
                   Assert.True(otro.Leer())
                   Assert.Equal({"Ana", "y2", "Jefa de romana"}, {otro.nombre, otro.clave, otro.cargo})
                   Assert.Equal(antes + 1, otro.ContarUsuarios())
                   ' CrearDemo adds a user with login DEMO, raising the count by one more, and
                   ' BorrarDemo takes it away again.
                   Assert.True(otro.CrearDemo())
                   Assert.True(New Usuario(StrCon) With {.login = "DEMO"}.Leer())
                   Assert.Equal(antes + 2, otro.ContarUsuarios())
                   Assert.True(otro.BorrarDemo())
                   Assert.Equal(antes + 1, otro.ContarUsuarios())
                   ' CreaTabla is called twice with the same company, login and system "VEN"; the
                   ' count after the run finds one AutSistemas row whose sistema is "VENMAE91", so
                   ' the second call adds no duplicate.
                   Assert.True(otro.CreaTabla(rutempresa, "MAE91", "VEN"))
                   Assert.True(otro.CreaTabla(rutempresa, "MAE91", "VEN"))
               End Sub)
        Assert.Equal(1, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM AutSistemas WHERE sistema = 'VENMAE91' AND rutempresa = @p0", "91953000")))
    End Sub

    <Fact>
    Public Sub ListaDePrecioSeNumeraGrabaLeeActualizaYBorra()
        BaseDatos.Ejecutar("DELETE FROM InvArticulos WHERE codbus = 'MAE92'")
        BaseDatos.Ejecutar("INSERT INTO InvArticulos (codbus, nomart) VALUES ('MAE92', 'Lomo vetado')")
        Correr(Sub()
                   Dim lista As New ClsListaPrecio(StrCon)
                   ' Folio fills NumFolio with the last code in use, and the new list takes the
                   ' next one: with a last code of 41, the list is saved as 42.
                   Assert.True(lista.Folio())
                   lista.codigo = CStr(lista.NumFolio + 1)
                   lista.Nombre = "Mayorista"
                   lista.F_Inicio = #12/1/2026#
                   lista.F_Termino = #12/31/2026#
                   Assert.True(lista.Grabar())
                   Dim ultima As New ClsListaPrecio(StrCon)
                   ultima.Folio()
                   Assert.Equal(lista.codigo, CStr(ultima.NumFolio))

                   lista.CodBus = "MAE92"
                   lista.PreLis = "8500"
                   ' Grabar_Detalle reuses the header's codigo and adds the price 8500 for article
                   ' MAE92.
                   Assert.True(lista.Grabar_Detalle())
                   Dim leida As New ClsListaPrecio(StrCon) With {.codigo = lista.codigo, .CodBus = "MAE92"}
                   Assert.True(leida.Leer_Encabezado())
                   Assert.Equal({"Mayorista", "01-12-2026", "31-12-2026"}, {leida.Nombre, leida.F_Inicio.ToString("dd-MM-yyyy"), leida.F_Termino.ToString("dd-MM-yyyy")})
                   Assert.True(leida.Leer_Detalle())
                   Assert.Equal({"Lomo vetado", "8500"}, {leida.NomArt, leida.PreLis})
                   leida.PreLis = "8900"
                   Assert.True(leida.ActualizaPrecio())
                   Dim precio As New ClsListaPrecio(StrCon) With {.codigo = lista.codigo, .CodBus = "MAE92"}
                   Assert.True(precio.TraerPrecio())
                   Assert.Equal("8900", precio.PreLis)

                   Assert.True(leida.Borrar_Encabezado())
                   ' After Borrar_Encabezado the header is gone, and the loop below finds no price
                   ' for the list either.
                   Assert.False(leida.Leer_Encabezado())
                   ' A price looked up with no row gives its connection back each time.
                   For i = 1 To 400
                       Assert.False(New ClsListaPrecio(StrCon) With {.codigo = lista.codigo, .CodBus = "MAE92"}.TraerPrecio())
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' A range list prices up to 100 units at 3000,5, up to 300 at 2800 and up to 500 at 2500; a
    ''' quantity is rounded to whole units, and past the last bracket (or at zero) there is no price.
    ''' </summary>
    <Fact>
    Public Sub ListaPorRangoDaElPrecioDelTramo()
        BaseDatos.Ejecutar("DELETE FROM VenListaDetalleRango WHERE codlis = 9102")
        BaseDatos.Ejecutar("DELETE FROM VenListaEncabezadoRango WHERE codlis = 9102")
        Correr(Sub()
                   ' Each Rf is a bracket's upper bound in units, with Valor as its price; MAE93
                   ' has no InvArticulos row, and the range calls succeed without one.
                   Dim lista As New ClsListaPrecio(StrCon) With {.codigo = "9102", .Nombre = "Por kilos", .F_Inicio = #1/1/2026#, .F_Termino = #12/31/2026#, .CodBus = "MAE93",
                       .Rf1 = 100, .Valor1 = 3000.5D, .Rf2 = 300, .Valor2 = 2800, .Rf3 = 500, .Valor3 = 2500}
                   Assert.True(lista.Grabar_Rango())
                   Assert.True(lista.Grabar_Detalle_Rango())
                   Dim leida As New ClsListaPrecio(StrCon) With {.codigo = "9102"}
                   Assert.True(leida.Leer_Encabezado_Rango())
                   Assert.Equal({"Por kilos", "01-01-2026"}, {leida.Nombre, leida.F_Inicio.ToString("dd-MM-yyyy")})

                   Dim precios As New List(Of String)
                   ' Traced: 1 falls in the first bracket; 100.4 rounds to 100, still 3000,5;
                   ' 100.6 rounds to 101, giving 2800; 300 stays at 2800, so each bound is
                   ' inclusive; 499.5 rounds to 500, giving 2500; 500.6 rounds to 501, past the
                   ' last bracket, so no price.
                   For Each cantidad In {1D, 100.4D, 100.6D, 300D, 499.5D, 500.6D, 0D}
                       Dim consulta As New ClsListaPrecio(StrCon) With {.codigo = "9102", .CodBus = "MAE93", .cantidad = cantidad}
                       ' A failed lookup leaves PreLis at a value CDbl turns into 0, and the price
                       ' is joined as text under the run's culture, which gives "3000,5".
                       precios.Add(If(consulta.TraerPrecioRango(), "", "sin ") & CDbl(consulta.PreLis))
                   Next
                   Assert.Equal({"3000,5", "3000,5", "2800", "2800", "2500", "sin 0", "sin 0"}, precios)
               End Sub)
    End Sub

    ''' <summary>The plain list header is saved, then changed by the same instance, and one article's price is taken off.</summary>
    <Fact>
    Public Sub ListaSimpleSeGrabaCambiaYBorraUnDetalle()
        BaseDatos.Ejecutar("DELETE FROM VenListaDetalle WHERE codlis = 9103")
        BaseDatos.Ejecutar("DELETE FROM VenListaEncabezado WHERE codlis = 9103")
        ' Two detail rows go in directly while there is no header yet; Grabar then writes the
        ' header for code 9103.
        BaseDatos.Ejecutar("INSERT INTO VenListaDetalle (codlis, codbus, prelis) VALUES (9103, 'MAE94', 100)")
        BaseDatos.Ejecutar("INSERT INTO VenListaDetalle (codlis, codbus, prelis) VALUES (9103, 'MAE95', 200)")
        Correr(Sub()
                   Dim lista As New Cls_ListaPrecio(StrCon) With {.codlis = "9103", .Nomlis = "Minorista", .FecIni = #3/1/2026#, .Fecfin = #3/31/2026#}
                   Assert.True(lista.Grabar())
                   lista.Nomlis = "Minorista marzo"
                   ' The second Grabar on the same code must update the header rather than fail,
                   ' and it leaves the end date at 31 March.
                   Assert.True(lista.Grabar())
                   lista.CodBus = "MAE94"
                   ' Borrar_Detalle takes the list code and CodBus from the instance and removes
                   ' only MAE94's row.
                   Assert.True(lista.Borrar_Detalle())
               End Sub)
        Assert.Equal("Minorista marzo", BaseDatos.Valor("SELECT nomlis FROM VenListaEncabezado WHERE codlis = 9103"))
        Assert.Equal(#3/31/2026#, CDate(BaseDatos.Valor("SELECT fecfin FROM VenListaEncabezado WHERE codlis = 9103")))
        ' Valor reads a single row, and it is MAE95 because MAE94's row was deleted while MAE95's
        ' was kept.
        Assert.Equal("MAE95", BaseDatos.Valor("SELECT codbus FROM VenListaDetalle WHERE codlis = 9103"))
    End Sub

End Class
