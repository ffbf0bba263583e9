Imports Addon_Frigorifico

''' <summary>
''' The document classes' calls as their callers make them, on the company, DalraLio and ventas
''' catalogs. Numbers from 912000 and articles DOC-* belong to these tests.
''' </summary>
Public Class DocumentosTests

    ''' <summary>
    ''' A missing row and a NULL stock both read as 0, so after a deletion it does not matter
    ''' whether the program removed the stock row or left it at zero.
    ''' </summary>
    Private Shared Function Stock(codbod As Integer, codbus As String) As Decimal
        Dim v = BaseDatos.Valor("SELECT stock FROM InvStock WHERE codbod = @p0 AND codbus = @p1", codbod, codbus)
        Return If(v Is Nothing OrElse IsDBNull(v), 0D, CDec(v))
    End Function

    ''' <summary>
    ''' Starts a fresh Pantalla on MdlVariables.Iniciar rather than Main and runs the single action
    ''' inside it. Any message box shown meanwhile fails the test, so an error the program reports
    ''' by dialog is not missed.
    ''' </summary>
    Private Shared Sub Correr(accion As Action)
        Dim pantalla As New Pantalla
        pantalla.Paso(accion)
        pantalla.Ejecutar(AddressOf MdlVariables.Iniciar)
        Assert.Empty(pantalla.Mensajes)
    End Sub

    ''' <summary>
    ''' Builds an inventory line moving from warehouse 1 to 2 for the given number, line and
    ''' article, with salcan equal to the quantity. Quantities are strings with a period as the
    ''' decimal separator, such as "10.5".
    ''' </summary>
    Private Shared Function LineaInv(numinv As String, numlin As Integer, codbus As String, cantidad As String) As ClsDetalleInv
        Return New ClsDetalleInv(StrCon) With {.numinv = numinv, .numlin = CStr(numlin), .codbod = "1", .boddes = "2", .codfam = "F",
            .codsub = "S", .codart = codbus, .nomart = "ARTICULO " & codbus, .codbus = codbus, .coduni = "1", .cantidad = cantidad,
            .salcan = cantidad, .unialt = "0", .canalt = "0", .preuni = "100", .pretot = "1000", .costo = "0",
            .fecent = "14-12-2026", .fecdoc = "14-12-2026", .numlinorden = "0"}
    End Function

    ''' <summary>
    ''' Builds a sales line of group 10 in warehouse 1 with Operatoria "-". Under that sign, saving
    ''' the line lowers the stock, as the invoice test shows with -5 and -2.5.
    ''' </summary>
    Private Shared Function LineaVen(numinv As String, numlin As Integer, codbus As String, cantidad As String) As ClsDetalleVen
        Return New ClsDetalleVen(StrCon) With {.Grudoc = "10", .numinv = numinv, .numlin = CStr(numlin), .codbod = "1", .boddes = "0",
            .codfam = "F", .codsub = "S", .codart = codbus, .nomart = "ARTICULO", .codbus = codbus, .coduni = "1", .cantidad = cantidad,
            .salcan = "0", .unialt = "0", .canalt = "0", .preuni = "1000", .pretot = "5000", .glolin = "", .costo = "0",
            .fecent = "14-12-2026", .fecdoc = "14-12-2026", .numlinorden = "0", .porcdescuento = "0", .descuento = "0",
            .porcadicional = "0", .adicional = "0", .codcen = "0", .codana = "0", .tip_adicional = "0", .codloc = "0", .np = "0",
            .saldoGral = "0", .stockGral = "0", .stockBodega = "0", .tipo_anu = "0", .Operatoria = "-"}
    End Function

    ''' <summary>
    ''' An entry (type 1) saved with two lines raises the stock; the lines deleted for saving again
    ''' give it back and keep the header; the whole document deleted (4 arguments) leaves nothing.
    ''' </summary>
    <Fact>
    Public Sub UnaEntradaDeInventarioMueveElStockYAlBorrarseLoDevuelve()
        ' Clears the test articles' stock so every stock assertion counts from zero.
        BaseDatos.Ejecutar("DELETE FROM InvStock WHERE codbus LIKE 'DOC-%'")
        ' Declared outside the lambdas so the values they fill can be asserted after Correr
        ' returns.
        Dim leido As ClsEncabezadoInv = Nothing, ultimo As New ClsEncabezadoInv(StrCon)
        Dim saldo As New ClsDetalleInv(StrCon) With {.codbod = "1", .codbus = "DOC-2"}
        Correr(Sub()
                   ' The global codigodoc picks the document type the classes work on, so it is
                   ' set inside each action before any call; here 1, the entry type.
                   MdlVariables.codigodoc = "1"
                   Dim enc As New ClsEncabezadoInv(StrCon) With {.numinv = "912001", .rutcte = "0", .fecdoc = "14-12-2026",
                       .fecven = "14-12-2026", .codbod = "1", .glosa = "ENTRADA DOC", .coment = "", .total = "0", .cantidad_total = "15",
                       .estado = "0", .grudoc = "50"}
                   Assert.True(enc.Grabar(1, 0))
                   ' Lines of 5 and 10.5 go into warehouse 1: DOC-1 rises to 5 and DOC-2 to 10.5,
                   ' which is read back through saltot.
                   LineaInv("912001", 1, "DOC-1", "5").Grabar_Detalle()
                   LineaInv("912001", 2, "DOC-2", "10.5").Grabar_Detalle()
                   leido = New ClsEncabezadoInv(StrCon) With {.numinv = "912001"}
                   leido.Leer()
                   saldo.Busca_Articulo_Bodega()
                   Assert.True(enc.MarcaImpreso())
                   ' UltimoDocto fills numinv with the highest number of type 1. The assertion
                   ' compares it with MAX(numinv) because other documents may be numbered above
                   ' 912001.
                   ultimo.UltimoDocto()
               End Sub)
        Assert.Equal("ENTRADA DOC", leido.glosa)
        Assert.Equal(5D, Stock(1, "DOC-1"))
        Assert.Equal(10.5D, CDec(saldo.saltot))
        Assert.Equal("S", BaseDatos.Valor("SELECT flgimp FROM invEncabezado WHERE coddoc = 1 AND numinv = 912001"))
        Assert.Equal(CStr(BaseDatos.Valor("SELECT MAX(numinv) FROM invEncabezado WHERE coddoc = 1")), ultimo.numinv)

        Correr(Sub()
                   MdlVariables.codigodoc = "1"
                   ' With tipo_anu "2" only the lines are deleted. Their stock is returned, DOC-2
                   ' goes back to 0, and the header row stays so the lines can be saved again.
                   Dim det As New ClsDetalleInv(StrCon) With {.numinv = "912001", .codbod = "1", .tipo_anu = "2"}
                   det.Borrar_Detalle()
               End Sub)
        Assert.Equal(0D, Stock(1, "DOC-2"))
        Assert.Equal(1, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM invEncabezado WHERE coddoc = 1 AND numinv = 912001")))

        Correr(Sub()
                   MdlVariables.codigodoc = "1"
                   LineaInv("912001", 1, "DOC-1", "5").Grabar_Detalle()
                   Assert.Equal(5D, Stock(1, "DOC-1"))
                   Dim enc As New ClsEncabezadoInv(StrCon) With {.numinv = "912001", .codbod = "1"}
                   ' Borrar on a header with only number and warehouse set returns the remaining
                   ' line's stock and deletes both the lines and the header.
                   enc.Borrar()
               End Sub)
        Assert.Equal(0D, Stock(1, "DOC-1"))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM invDetalle WHERE coddoc = 1 AND numinv = 912001")))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM invEncabezado WHERE coddoc = 1 AND numinv = 912001")))
    End Sub

    ''' <summary>
    ''' A production order (type 6) moves no stock; an entry received against it lowers the order
    ''' line's pending quantity; a transfer (type 3) moves stock from codbod to boddes and its
    ''' deletion moves it back.
    ''' </summary>
    <Fact>
    Public Sub LaOrdenNoMueveStockYElTraspasoPasaDeBodegaABodega()
        BaseDatos.Ejecutar("DELETE FROM InvStock WHERE codbus = 'DOC-8'")
        ' Searches order 912007 for DOC-8; after Busca_Articulo_Orden its salcan holds the
        ' quantity still pending.
        Dim pendiente As New ClsDetalleInv(StrCon) With {.docref = "912007", .codbus = "DOC-8"}
        Dim enDestino As Decimal
        Correr(Sub()
                   MdlVariables.codigodoc = "6"
                   ' Under type 6 the line of 8 is stored as an order, and warehouse 1 stays at 0.
                   LineaInv("912007", 1, "DOC-8", "8").Grabar_Detalle()
                   Assert.Equal(0D, Stock(1, "DOC-8"))
                   MdlVariables.codigodoc = "1"
                   Dim recibida As New ClsDetalle(StrCon) With {.numinv = "912007", .numlin = "1", .codbod = "1", .boddes = "0",
                       .codfam = "F", .codsub = "S", .codart = "A8", .nomart = "ARTICULO", .codbus = "DOC-8", .coduni = "1",
                       .cantidad = "5", .salcan = "5", .unialt = "0", .canalt = "0", .preuni = "0", .pretot = 0, .costo = "0",
                       .glolin = " ", .fecent = "15-12-2026", .fecdoc = "15-12-2026", .numlinorden = "1", .docref = "912007"}
                   recibida.Grabar_Detalle()
                   pendiente.Busca_Articulo_Orden()
                   MdlVariables.codigodoc = "3"
                   ' A transfer of 2 under the same number: warehouse 1 (codbod) drops to 3 and
                   ' warehouse 2 (boddes) rises to 2, which is captured before the deletion.
                   LineaInv("912007", 1, "DOC-8", "2").Grabar_Detalle()
                   enDestino = Stock(2, "DOC-8")
                   Dim traspaso As New ClsDetalleInv(StrCon) With {.numinv = "912007", .codbod = "1", .boddes = "2"}
                   ' Deleting the transfer moves the 2 back: warehouse 1 returns to 5 and
                   ' warehouse 2 to 0.
                   traspaso.Borrar_Detalle()
                   MdlVariables.codigodoc = "6"
                   ' The same object under type 6 deletes the order lines without moving stock, so
                   ' the entry's 5 stays in warehouse 1.
                   traspaso.Borrar_Detalle()
               End Sub)
        Assert.Equal(3D, CDec(pendiente.salcan))
        Assert.Equal(2D, enDestino)
        Assert.Equal(5D, Stock(1, "DOC-8"))
        Assert.Equal(0D, Stock(2, "DOC-8"))
    End Sub

    ''' <summary>
    ''' An invoice (header in ventas, two lines) lowers the stock and is read back; printed and
    ''' unprinted; voided, it gives the stock back once, so deleting it afterwards moves nothing.
    ''' </summary>
    <Fact>
    Public Sub UnaFacturaRebajaElStockYAnuladaLoDevuelveUnaSolaVez()
        BaseDatos.Ejecutar("DELETE FROM InvStock WHERE codbus IN ('DOC-3', 'DOC-4')")
        Dim leido As New ClsEncDoc(StrCon) With {.grudoc = "10", .numinv = "912002"}
        Dim linea As New ClsDetalleVen(StrCon) With {.Grudoc = "10", .numinv = "912002"}
        Dim ultimo As New ClsEncDoc(StrCon) With {.grudoc = "10"}
        Dim vendido As Double
        ' flgimp of the invoice header. It is read three times to follow it from 'S', to an empty
        ' string, to no value at all.
        Const Impreso = "SELECT flgimp FROM venEncabezado WHERE grudoc = 10 AND coddoc = 1 AND numinv = 912002"
        Correr(Sub()
                   MdlVariables.codigodoc = "1"
                   ' Header of group 10 with SII code 33 and total 14875. Its number is shared
                   ' with the two lines saved next.
                   Dim enc As New ClsEncDoc(StrCon) With {.grudoc = "10", .codsii = "33", .numinv = "912002", .fecdoc = "14-12-2026",
                       .fecven = "14-12-2026", .rutcte = "76543210", .codbod = "1", .flgimp = "N", .glosa = "VENTA DOC",
                       .total = "14875", .Operatoria = "-"}
                   Assert.True(enc.Grabar(1))
                   ' Each line's quantity leaves warehouse 1 starting from zero stock, so DOC-3
                   ' ends at -5 and DOC-4 at -2.5.
                   Assert.True(LineaVen("912002", 1, "DOC-3", "5").Grabar_Detalle())
                   Assert.True(LineaVen("912002", 2, "DOC-4", "2.5").Grabar_Detalle())
                   leido.Leer()
                   ' After Leer_Detalle, the object holds the first line, DOC-3.
                   linea.Leer_Detalle()
                   ' Returns 2.5, the quantity of DOC-4 on document 912002 of type 1. This is not
                   ' the warehouse balance, which is -2.5 at that point.
                   vendido = linea.Stock_articulo(1, 912002, "DOC-4")
                   enc.MarcaImpreso()
                   ultimo.UltimoDocto()
               End Sub)
        Assert.Equal("VENTA DOC", leido.glosa)
        Assert.Equal(14875D, CDec(leido.total))
        Assert.Equal("DOC-3", linea.codbus)
        Assert.Equal(2.5, vendido)
        Assert.Equal(-5D, Stock(1, "DOC-3"))
        Assert.Equal(-2.5D, Stock(1, "DOC-4"))
        Assert.Equal("S", BaseDatos.Valor(Impreso))
        Assert.Equal(CStr(BaseDatos.Valor("SELECT MAX(numinv) FROM venEncabezado WHERE grudoc = 10 AND coddoc = 1")), ultimo.numinv)

        Correr(Sub()
                   MdlVariables.codigodoc = "1"
                   Assert.True(New ClsEncDoc(StrCon) With {.grudoc = "10", .numinv = "912002"}.DesMarcaImpreso())
                   ' The line serves only as the document's key, with number 0 and no article.
                   ' Voiding returns the stock of both lines, bringing DOC-3 back to 0, and sets
                   ' the header's estado to 2.
                   LineaVen("912002", 0, "", "0").Anular_Detalle()
               End Sub)
        Assert.Equal("", BaseDatos.Valor(Impreso))
        Assert.Equal(0D, Stock(1, "DOC-3"))
        Assert.Equal(2, CInt(BaseDatos.Valor("SELECT estado FROM venEncabezado WHERE grudoc = 10 AND coddoc = 1 AND numinv = 912002")))

        Correr(Sub()
                   MdlVariables.codigodoc = "1"
                   ' Deleting after the void moves nothing: DOC-4 stays at 0 instead of rising to
                   ' 2.5. The lines go, and the flag query afterwards finds no value.
                   LineaVen("912002", 0, "", "0").Borrar_Detalle()
               End Sub)
        Assert.Equal(0D, Stock(1, "DOC-4"))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM venDetalle WHERE grudoc = 10 AND coddoc = 1 AND numinv = 912002")))
        Assert.Null(BaseDatos.Valor(Impreso))
    End Sub

    ''' <summary>
    ''' A "+" document saved through ClsDetDoc puts its quantity into the warehouse; its line read
    ''' back and saved again keeps it there; deleted, it takes it out again.
    ''' </summary>
    <Fact>
    Public Sub UnDocumentoQueSumaGuardaYBorraSuStock()
        BaseDatos.Ejecutar("DELETE FROM InvStock WHERE codbus = 'DOC-5'")
        ' Queries warehouse 2, where this document's line is stored.
        Dim saldo As New ClsDetDoc(StrCon) With {.codbod = "2", .codbus = "DOC-5"}
        Dim leido As New ClsDetDoc(StrCon) With {.Grudoc = "10", .numinv = "912003"}
        Correr(Sub()
                   ' Type 5 with Operatoria "+" on the line: saving adds 4.5 to warehouse 2
                   ' instead of subtracting it.
                   MdlVariables.codigodoc = "5"
                   Dim det As New ClsDetDoc(StrCon) With {.Grudoc = "10", .numinv = "912003", .codbod = "2", .boddes = "0", .numlin = "1",
                       .codfam = "F", .codsub = "S", .codart = "A5", .nomart = "ARTICULO", .codbus = "DOC-5", .coduni = "1", .cantidad = "4.5",
                       .salcan = "0", .unialt = "0", .canalt = "0", .preuni = "10", .pretot = "45", .costo = "0",
                       .fecent = "14-12-2026", .fecdoc = "14-12-2026", .numlinorden = "0", .tipo_anu = "0", .Operatoria = "+"}
                   det.Grabar_Detalle()
                   leido.Leer_Detalle()
                   ' The values from Leer_Detalle are completed with Operatoria, costo and fecdoc
                   ' before the second save.
                   leido.Operatoria = "+"
                   leido.costo = "0"
                   leido.fecdoc = "14-12-2026"
                   Assert.True(leido.Grabar_Detalle())
                   ' Read after the second save: saltot is still 4.5, so saving the same line
                   ' again did not add the quantity twice.
                   saldo.Busca_Articulo_Bodega()
                   ' Deleting the original line takes the 4.5 out, leaving warehouse 2 at 0 and no
                   ' venDetalle row.
                   det.Borrar_Detalle()
               End Sub)
        Assert.Equal(4.5D, CDec(saldo.saltot))
        Assert.Equal("DOC-5", leido.codbus)
        Assert.Equal(0D, Stock(2, "DOC-5"))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM venDetalle WHERE grudoc = 10 AND coddoc = 5 AND numinv = 912003")))
    End Sub

    ''' <summary>
    ''' A release saved with its line is received into a stock entry saved through ClsDetalle; the
    ''' release then finds its entry, and its cost per unit is carried to the entry's price.
    ''' </summary>
    <Fact>
    Public Sub UnaLiberacionRecibidaLlevaSuCostoALaEntrada()
        BaseDatos.Ejecutar("DELETE FROM InvStock WHERE codbus = 'DOC-6'")
        Dim leida As New ClsLiberacion(StrCon) With {.numdoc = "912004"}
        Dim ultima As New ClsLiberacion(StrCon)
        Correr(Sub()
                   MdlVariables.codigodoc = "1"
                   ' A release of 100 kilos and 50 additional units at cost 2.5 for DOC-6, with no
                   ' entry or reception yet.
                   Dim libe As New ClsLiberacion(StrCon) With {.numdoc = "912004", .bodega = "1", .fecha_docto = "14-12-2026",
                       .fecha_liberacion = "14-12-2026", .firma_liberacion = "JEFE PLANTA", .fecha_recepcion = "", .firma_recepcion = "",
                       .tipo_unidad_adi = "1", .estado = "0", .entrada = "0", .numlin = "1", .nota_venta = "912005",
                       .codigo_articulo = "DOC-6", .cantidad_kilos = "100", .cantidad_adi = "50", .costo = "2.5"}
                   libe.Grabar_Enc()
                   libe.Grabar_Det()
                   ' The stock entry of 50 units of DOC-6 into warehouse 1, saved through
                   ' ClsDetalle under the release's number, with price 0 until the cost is carried
                   ' over.
                   Dim entrada As New ClsDetalle(StrCon) With {.numinv = "912004", .numlin = "1", .codbod = "1", .boddes = "0",
                       .codfam = "F", .codsub = "S", .codart = "A6", .nomart = "ARTICULO", .codbus = "DOC-6", .coduni = "1",
                       .cantidad = "50", .salcan = "50", .unialt = "0", .canalt = "0", .preuni = "0", .pretot = 0, .costo = "0",
                       .glolin = " ", .fecent = "15-12-2026", .fecdoc = "15-12-2026", .numlinorden = "0", .docref = "0"}
                   entrada.Grabar_Detalle()
                   ' Grabar_Entrada links the release to entry 912004 with its reception date;
                   ' Leer later returns this as nument.
                   libe.entrada = "912004"
                   libe.fecha_recepcion = "15-12-2026"
                   libe.Grabar_Entrada()
                   Assert.True(libe.MarcaImpreso())
                   leida.BuscaLiberacion()
                   leida.Leer()
                   ' Unit price is costo_tot_kg divided by cantidad_adi. A stored preuni of 5 with
                   ' 50 units means costo_tot_kg reads 250, that is 100 kilos at 2.5. CStr follows
                   ' the current culture, so a decimal comma is turned into a period.
                   entrada.preuni = CStr(CDec(leida.costo_tot_kg) / CDec(leida.cantidad_adi)).Replace(",", ".")
                   Assert.True(entrada.ActualizaEntrada())
                   ' ultima.numdoc becomes the highest release number in DalraLio..Liberacion_Enc,
                   ' which may belong to another release.
                   ultima.UltimoDocto()
               End Sub)
        Assert.Equal("912004", leida.nument)
        Assert.Equal("BODEGA PRINCIPAL", leida.nombod)
        Assert.Equal("S", leida.impreso)
        Assert.Equal(50D, Stock(1, "DOC-6"))
        Assert.Equal(5D, CDec(BaseDatos.Valor("SELECT preuni FROM invDetalle WHERE coddoc = 1 AND numinv = 912004 AND numlin = 1")))
        Assert.Equal(CStr(BaseDatos.Valor("SELECT MAX(numdoc) FROM DalraLio..Liberacion_Enc")), ultima.numdoc)

        Correr(Sub()
                   Dim libe As New ClsLiberacion(StrCon) With {.numdoc = "912004"}
                   ' Leer fills the release before it is unmarked and deleted. Borrar_Doc then
                   ' removes both its Liberacion_Det and its Liberacion_Enc rows.
                   libe.Leer()
                   Assert.True(libe.DesMarcaImpreso())
                   Assert.True(libe.Borrar_Doc())
               End Sub)
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM DalraLio..Liberacion_Det WHERE numdoc = 912004")))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM DalraLio..Liberacion_Enc WHERE numdoc = 912004")))
    End Sub

    ''' <summary>
    ''' An order note of 10 units is partly delivered by one document (state 2) and completed by
    ''' another (state 3); its references are found by article and by document, one is removed, and
    ''' the note is closed, printed and deleted.
    ''' </summary>
    <Fact>
    Public Sub UnaNotaDePedidoSeEntregaPorPartesYSeCierra()
        Dim leida As New ClsPedido(StrCon) With {.coddoc = "2", .numdoc = "912005"}
        Dim ultima As New ClsPedido(StrCon) With {.coddoc = "2"}
        Dim parcial, completa As Integer
        ' Found by article plus reference 33/912002, the partial delivery saved below.
        Dim porArticulo As New ClsPedido(StrCon) With {.cod_articulo = "DOC-7", .tip_ref = "33", .num_ref = "912002"}
        ' Found by reference 52/912006 alone, the completing reference saved below.
        Dim porDocumento As New ClsPedido(StrCon) With {.tip_ref = "52", .num_ref = "912006"}
        Correr(Sub()
                   ' A note for 10 units of DOC-7 at 1500, in state 1.
                   Dim nota As New ClsPedido(StrCon) With {.coddoc = "2", .numdoc = "912005", .fecha_ingreso = "14-12-2026",
                       .cliente = "76543210", .sucursal = "1", .vendedor = "1", .cod_articulo = "DOC-7", .cantidad = "10", .precio = "1500",
                       .cantidad_dias = "30", .descuentoglo = "0", .poriva = "19", .estado = "1", .FechaValidez = "31-12-2026",
                       .fechatermino = "31-12-2026", .numlin = "1", .nomart = "ARTICULO"}
                   Assert.True(nota.Grabar())
                   nota.Grabar_Detalle()
                   Assert.True(nota.MarcaImpreso())
                   ultima.UltimoDocto()
                   leida.Leer()
                   Dim entrega As New ClsPedido(StrCon) With {.numdoc = "912005", .cod_articulo = "DOC-7", .tip_ref = "33",
                       .num_ref = "912002", .cantidad_des = "4", .fechaentrega = "15-12-2026", .dirdes = ""}
                   Assert.True(entrega.Graba_Referencia())
                   ' After a reference delivering 4 of the 10 units, ActualizaEstadoNP returns 2,
                   ' the partly delivered state.
                   parcial = entrega.ActualizaEstadoNP()
                   Dim resto As New ClsPedido(StrCon) With {.coddoc = "2", .numdoc = "912005", .cod_articulo = "DOC-7",
                       .cantidad = "6", .tip_ref = "52", .num_ref = "912006"}
                   ' A second reference of 6 under 52/912006 brings the delivered total to 10, and
                   ' the state becomes 3.
                   Assert.True(resto.ActualizaCantReferencia())
                   completa = resto.ActualizaEstadoNP()
                   porArticulo.LeerRef()
                   porDocumento.DocRef()
                   ' Removing 52/912006 leaves only the 4-unit reference, which is the sum checked
                   ' after the action.
                   Assert.True(resto.EliminaReferencia(52, 912006))
                   ' Cerrar stores estado 4 with the motivo; the later query selects the note by
                   ' estado = 4.
                   nota.estado = "4"
                   nota.motivo = "CERRADA"
                   Assert.True(nota.Cerrar())
               End Sub)
        Assert.Equal("76543210", leida.cliente)
        Assert.Equal("S", leida.impreso)
        Assert.Equal(CStr(BaseDatos.Valor("SELECT MAX(numdoc) FROM CotNotaPedido WHERE coddoc = 2")), ultima.numdoc)
        Assert.Equal(2, parcial)
        Assert.Equal(3, completa)
        Assert.Equal("912005", porArticulo.numdoc)
        Assert.Equal("912005", porDocumento.numdoc)
        Assert.Equal(4D, CDec(BaseDatos.Valor("SELECT SUM(Cantidad) FROM cotReferencias WHERE Num_NP = 912005")))
        Assert.Equal("CERRADA", BaseDatos.Valor("SELECT Motivo FROM CotNotaPedido WHERE coddoc = 2 AND numdoc = 912005 AND estado = 4"))

        Correr(Sub()
                   ' tipo_eliminacion is "0" and Leer runs before Borrar. The removal of header
                   ' and detail is checked on both tables.
                   Dim nota As New ClsPedido(StrCon) With {.coddoc = "2", .numdoc = "912005", .tipo_eliminacion = "0"}
                   nota.Leer()
                   Assert.True(nota.Borrar())
               End Sub)
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM CotNotaPedido_Detalle WHERE coddoc = 2 AND numdoc = 912005")))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM CotNotaPedido WHERE coddoc = 2 AND numdoc = 912005")))
        ' The test clears the references itself, so a later run's SUM starts from none.
        BaseDatos.Ejecutar("DELETE FROM cotReferencias WHERE Num_NP = 912005")
    End Sub

    ''' <summary>
    ''' The inventory and plant parameters saved are read back, and a year's periods are inserted
    ''' the first time and updated after.
    ''' </summary>
    <Fact>
    Public Sub LosParametrosGrabadosSeLeenDeVuelta()
        ' Year 2031 has no InvPeriodos row, so the first Leer_Periodo returns False and the first
        ' Grabar_Periodo inserts a row.
        Dim inv As New ParametrosInv(StrCon), periodo As New ParametrosInv(StrCon) With {.año = "2031"}
        Dim ped As New ParametrosPed(StrCon)
        Dim habia As Boolean
        Correr(Sub()
                   Assert.True(inv.Leer())
                   inv.coment = "CIERRE DOC"
                   inv.Grabar()
                   habia = periodo.Leer_Periodo()
                   ' Sets mes01 through mes12 by name through late binding, each to "1".
                   For Each mes In {"mes01", "mes02", "mes03", "mes04", "mes05", "mes06", "mes07", "mes08", "mes09", "mes10", "mes11", "mes12"}
                       CallByName(periodo, mes, CallType.Let, "1")
                   Next
                   periodo.Grabar_Periodo()
                   ' A fresh object for 2031 now finds the row. With mes12 at "0", the second save
                   ' updates it, leaving mes11 at 1 and mes12 at 0.
                   periodo = New ParametrosInv(StrCon) With {.año = "2031"}
                   periodo.Leer_Periodo()
                   periodo.mes12 = "0"
                   periodo.Grabar_Periodo()
                   ' Read again into new objects so the assertions see the stored values, not the
                   ' ones just assigned.
                   inv = New ParametrosInv(StrCon)
                   inv.Leer()
                   Assert.True(ped.Leer())
                   ped.corre_liberacion = "77"
                   ' GrabarFolio writes corre_liberacion on its own; Grabar then writes
                   ' corre_notapedido and tf15_fea, and the reread shows all three.
                   ped.GrabarFolio()
                   ped.corre_notapedido = "12"
                   ped.tf15_fea = "1.5"
                   ped.Grabar()
                   ped = New ParametrosPed(StrCon)
                   ped.Leer()
               End Sub)
        Assert.False(habia)
        Assert.Equal("CIERRE DOC", inv.coment)
        ' moniva comes from the stored parameters and is read as a Long, here 19.
        Assert.Equal(19L, inv.moniva)
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT mes12 FROM InvPeriodos WHERE año = 2031")))
        Assert.Equal(1, CInt(BaseDatos.Valor("SELECT mes11 FROM InvPeriodos WHERE año = 2031")))
        Assert.Equal("77", ped.corre_liberacion)
        Assert.Equal("12", ped.corre_notapedido)
        Assert.Equal(1.5D, CDec(ped.tf15_fea))
        ' Removes the 2031 row so the next run again starts with no period for that year.
        BaseDatos.Ejecutar("DELETE FROM InvPeriodos WHERE año = 2031")
    End Sub

End Class
