Imports Addon_Frigorifico

Public Class RevalorizaEntradasTests

    ''' <summary>
    ''' Release 7 was received into stock entry 5. Its line 1 spreads a cost of 2,5 per kilo over
    ''' 100 kilos released as 50 units, so the entry's unit price becomes 5; line 2 costs exactly 1,
    ''' which is kept as the price; line 3 released no units, so its price cannot be spread and the
    ''' entry line keeps its price while the others go on.
    ''' </summary>
    <Fact>
    Public Sub RevalorizarDesdeElMenuRecalculaLosPreciosDeLasEntradas()
        BaseDatos.Ejecutar("DELETE FROM DalraLio..Liberacion_Det")
        BaseDatos.Ejecutar("DELETE FROM DalraLio..Liberacion_Enc")
        BaseDatos.Ejecutar("DELETE FROM invDetalle")
        BaseDatos.Ejecutar("DELETE FROM invEncabezado")
        BaseDatos.Ejecutar("INSERT INTO DalraLio..Liberacion_Enc (numdoc, bodega, entrada) VALUES (7, 1, 5)")
        BaseDatos.Ejecutar("INSERT INTO DalraLio..Liberacion_Det (numdoc, numlin, nota_venta, codigo_articulo, cantidad_kilos, cantidad_adi, costo) VALUES (7, 1, 100, 'A1', 100, 50, 2.5)")
        BaseDatos.Ejecutar("INSERT INTO DalraLio..Liberacion_Det (numdoc, numlin, nota_venta, codigo_articulo, cantidad_kilos, cantidad_adi, costo) VALUES (7, 2, 100, 'A2', 30, 10, 1)")
        BaseDatos.Ejecutar("INSERT INTO DalraLio..Liberacion_Det (numdoc, numlin, nota_venta, codigo_articulo, cantidad_kilos, cantidad_adi, costo) VALUES (7, 3, 100, 'A3', 20, 0, 3)")
        BaseDatos.Ejecutar("INSERT INTO invEncabezado (coddoc, numinv, iva) VALUES (1, 5, 19)")
        BaseDatos.Ejecutar("INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, cantidad, preuni, pretot) VALUES (1, 5, 1, 'A1', 50, 0, 0)")
        BaseDatos.Ejecutar("INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, cantidad, preuni, pretot) VALUES (1, 5, 2, 'A2', 10, 0, 0)")

        BaseDatos.Ejecutar("INSERT INTO invDetalle (coddoc, numinv, numlin, codbus, cantidad, preuni, pretot) VALUES (1, 5, 3, 'A3', 4, 7, 28)")

        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() Pantalla.Menu("Revalorizar Entradas")) _
                .Paso(Sub() Pantalla.Control(Of Button)(Pantalla.Ventana(Of FrmRevalorizaEntradas)(), "Button1").PerformClick()) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal({"Actualización Finalizada"}, pantalla.Mensajes)
        Assert.Equal(5D, CDec(BaseDatos.Valor("SELECT preuni FROM invDetalle WHERE numinv = 5 AND numlin = 1")))
        Assert.Equal(1D, CDec(BaseDatos.Valor("SELECT preuni FROM invDetalle WHERE numinv = 5 AND numlin = 2")))
        Assert.Equal(7D, CDec(BaseDatos.Valor("SELECT preuni FROM invDetalle WHERE numinv = 5 AND numlin = 3")))
        Assert.Equal(288D, CDec(BaseDatos.Valor("SELECT neto FROM invEncabezado WHERE numinv = 5")))
        Assert.Equal(307D, CDec(BaseDatos.Valor("SELECT total FROM invEncabezado WHERE numinv = 5")))
        Assert.Equal(2.5D, CDec(BaseDatos.Valor("SELECT costo FROM DalraLio..Liberacion_Det WHERE numdoc = 7 AND numlin = 1")))
    End Sub

End Class
