Imports Addon_Frigorifico

''' <summary>
''' The document classes' calls as their callers make them, on the company, DalraLio and ventas
''' catalogs. Numbers from 912000 and articles DOC-* belong to these tests.
''' </summary>
Public Class DocumentosTests

    Private Shared Function Stock(codbod As Integer, codbus As String) As Decimal
        Dim v = BaseDatos.Valor("SELECT stock FROM InvStock WHERE codbod = @p0 AND codbus = @p1", codbod, codbus)
        Return If(v Is Nothing OrElse IsDBNull(v), 0D, CDec(v))
    End Function

    Private Shared Sub Correr(accion As Action)
        Dim pantalla As New Pantalla
        pantalla.Paso(accion)
        pantalla.Ejecutar(AddressOf MdlVariables.Iniciar)
        Assert.Empty(pantalla.Mensajes)
    End Sub

    Private Shared Function LineaInv(numinv As String, numlin As Integer, codbus As String, cantidad As String) As ClsDetalleInv
        Return New ClsDetalleInv(StrCon) With {.numinv = numinv, .numlin = CStr(numlin), .codbod = "1", .boddes = "2", .codfam = "F",
            .codsub = "S", .codart = codbus, .nomart = "ARTICULO " & codbus, .codbus = codbus, .coduni = "1", .cantidad = cantidad,
            .salcan = cantidad, .unialt = "0", .canalt = "0", .preuni = "100", .pretot = "1000", .costo = "0", .glolin = " ",
            .fecent = "14-12-2026", .fecdoc = "14-12-2026", .numlinorden = "0"}
    End Function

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
        BaseDatos.Ejecutar("DELETE FROM InvStock WHERE codbus LIKE 'DOC-%'")
        Dim leido As ClsEncabezadoInv = Nothing, ultimo As New ClsEncabezadoInv(StrCon)
        Dim saldo As New ClsDetalleInv(StrCon) With {.codbod = "1", .codbus = "DOC-2"}
        Correr(Sub()
                   MdlVariables.codigodoc = "1"
                   Dim enc As New ClsEncabezadoInv(StrCon) With {.numinv = "912001", .rutcte = "0", .fecdoc = "14-12-2026",
                       .fecven = "14-12-2026", .codbod = "1", .glosa = "ENTRADA DOC", .coment = "", .total = "0", .cantidad_total = "15",
                       .estado = "0", .grudoc = "50"}
                   Assert.True(enc.Grabar(1, 0))
                   LineaInv("912001", 1, "DOC-1", "5").Grabar_Detalle()
                   LineaInv("912001", 2, "DOC-2", "10,5".Replace(",", ".")).Grabar_Detalle()
                   leido = New ClsEncabezadoInv(StrCon) With {.numinv = "912001"}
                   leido.Leer()
                   saldo.Busca_Articulo_Bodega()
                   Assert.True(enc.MarcaImpreso())
                   ultimo.UltimoDocto()
               End Sub)
        Assert.Equal("ENTRADA DOC", leido.glosa)
        Assert.Equal(5D, Stock(1, "DOC-1"))
        Assert.Equal(10.5D, CDec(saldo.saltot))
        Assert.Equal("S", BaseDatos.Valor("SELECT flgimp FROM invEncabezado WHERE coddoc = 1 AND numinv = 912001"))
        Assert.Equal(CStr(BaseDatos.Valor("SELECT MAX(numinv) FROM invEncabezado WHERE coddoc = 1")), ultimo.numinv)

        Correr(Sub()
                   MdlVariables.codigodoc = "1"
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
                   enc.Borrar()
               End Sub)
        Assert.Equal(0D, Stock(1, "DOC-1"))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM invDetalle WHERE coddoc = 1 AND numinv = 912001")))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM invEncabezado WHERE coddoc = 1 AND numinv = 912001")))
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
        Const Impreso = "SELECT flgimp FROM venEncabezado WHERE grudoc = 10 AND coddoc = 1 AND numinv = 912002"
        Correr(Sub()
                   MdlVariables.codigodoc = "1"
                   Dim enc As New ClsEncDoc(StrCon) With {.grudoc = "10", .codsii = "33", .numinv = "912002", .fecdoc = "14-12-2026",
                       .fecven = "14-12-2026", .rutcte = "76543210", .monpar = "0", .codbod = "1", .flgimp = "N", .glosa = "VENTA DOC",
                       .total = "14875", .motivo = "9999", .Operatoria = "-"}
                   Assert.True(enc.Grabar(1))
                   Assert.True(LineaVen("912002", 1, "DOC-3", "5").Grabar_Detalle())
                   Assert.True(LineaVen("912002", 2, "DOC-4", "2.5").Grabar_Detalle())
                   leido.Leer()
                   linea.Leer_Detalle()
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
                   LineaVen("912002", 0, "", "0").Anular_Detalle()
               End Sub)
        Assert.Equal("", BaseDatos.Valor(Impreso))
        Assert.Equal(0D, Stock(1, "DOC-3"))
        Assert.Equal(2, CInt(BaseDatos.Valor("SELECT estado FROM venEncabezado WHERE grudoc = 10 AND coddoc = 1 AND numinv = 912002")))

        Correr(Sub()
                   MdlVariables.codigodoc = "1"
                   LineaVen("912002", 0, "", "0").Borrar_Detalle()
               End Sub)
        Assert.Equal(0D, Stock(1, "DOC-4"))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM venDetalle WHERE grudoc = 10 AND coddoc = 1 AND numinv = 912002")))
        Assert.Null(BaseDatos.Valor(Impreso))
    End Sub

    ''' <summary>
    ''' A "+" document saved through ClsDetDoc puts its quantity into the warehouse; deleted, it
    ''' takes it out again.
    ''' </summary>
    <Fact>
    Public Sub UnDocumentoQueSumaGuardaYBorraSuStock()
        BaseDatos.Ejecutar("DELETE FROM InvStock WHERE codbus = 'DOC-5'")
        Dim saldo As New ClsDetDoc(StrCon) With {.codbod = "2", .codbus = "DOC-5"}
        Dim leido As New ClsDetDoc(StrCon) With {.Grudoc = "10", .numinv = "912003"}
        Correr(Sub()
                   MdlVariables.codigodoc = "5"
                   Dim det As New ClsDetDoc(StrCon) With {.Grudoc = "10", .numinv = "912003", .codbod = "2", .boddes = "0", .numlin = "1",
                       .codfam = "F", .codsub = "S", .codart = "A5", .nomart = "ARTICULO", .codbus = "DOC-5", .coduni = "1", .cantidad = "4",
                       .salcan = "0", .unialt = "0", .canalt = "0", .preuni = "10", .pretot = "40", .glolin = " ", .costo = "0",
                       .fecent = "14-12-2026", .fecdoc = "14-12-2026", .numlinorden = "0", .tipo_anu = "0", .Operatoria = "+"}
                   det.Grabar_Detalle()
                   saldo.Busca_Articulo_Bodega()
                   leido.Leer_Detalle()
                   det.Borrar_Detalle()
               End Sub)
        Assert.Equal(4D, CDec(saldo.saltot))
        Assert.Equal("DOC-5", leido.codbus)
        Assert.Equal(0D, Stock(2, "DOC-5"))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM venDetalle WHERE grudoc = 10 AND coddoc = 5 AND numinv = 912003")))
    End Sub

End Class
