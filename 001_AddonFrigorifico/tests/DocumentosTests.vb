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

End Class
