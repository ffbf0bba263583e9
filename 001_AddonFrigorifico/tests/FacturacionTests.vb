Imports Addon_Frigorifico

Public Class FacturacionTests

    ''' <summary>
    ''' Movement correlativo of customer rut with destino (1 INTERNO, 2 CLIENTE); one bovine line of
    ''' category 7 per {kgs left, kgs right, left invoiced in, right invoiced in, certificate}.
    ''' </summary>
    Private Shared Sub Movimiento(correlativo As Long, rut As Long, destino As Integer, ParamArray lineas As Object()())
        BaseDatos.Ejecutar("DELETE FROM conCtacte WHERE rutcte = @p0", rut)
        BaseDatos.Ejecutar("INSERT INTO conCtacte (rutcte, digcte, nomcte, retenedor) VALUES (@p0, 'K', 'CARNES DEL SUR', 0)", rut)
        BaseDatos.Ejecutar("DELETE FROM conCtacteSucursal WHERE rutcte = @p0", rut)
        BaseDatos.Ejecutar("INSERT INTO conCtacteSucursal (rutcte, codsuc, nomsuc, dirdes) VALUES (@p0, 1, 'PLANTA OSORNO', 'RUTA 5 KM 10')", rut)
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalDetalle WHERE idcorrelativo = @p0", correlativo)
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalEnc WHERE correlativo = @p0", correlativo)
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut, fechaingreso, tipoorigen, origen, comuna, estado, marca) VALUES (@p0, @p1, @p2, GETDATE(), 1, 0, 1101, 0, 'LM')", correlativo, destino, rut)
        For i = 0 To lineas.Length - 1
            BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, categoria, clase, kgsizquierdo, kgsderecho, kgstotal, tipodocizquierdo, docizquierdo, tipodocderecho, docderecho, tipodoctotal, doctotal, certificacion, numeroFaena, decomiso)" &
                               " VALUES (@p0, @p1, 1, 7, 1, @p2, @p3, @p4, 33, @p5, 33, @p6, 0, 0, @p7, 0, 0)", correlativo, i + 1, lineas(i)(0), lineas(i)(1), lineas(i)(0) + lineas(i)(1), lineas(i)(2), lineas(i)(3), lineas(i)(4))
        Next
        ' List 88 prices the bovine article at 2000 a kilo and the certification at 5000 an animal;
        ' ODEPA's price for bovines of category 7 is 100 a kilo.
        BaseDatos.Ejecutar("DELETE FROM VenListaDetalleRango WHERE codlis = 88")
        BaseDatos.Ejecutar("DELETE FROM VenListaEncabezadoRango WHERE codlis = 88")
        BaseDatos.Ejecutar("INSERT INTO VenListaEncabezadoRango (codlis, nomlis) VALUES (88, 'LISTA FAENA')")
        BaseDatos.Ejecutar("INSERT INTO VenListaDetalleRango (codlis, codbus, rf1, valor1) VALUES (88, 'BOV', 100000, 2000)")
        BaseDatos.Ejecutar("INSERT INTO VenListaDetalleRango (codlis, codbus, rf1, valor1) VALUES (88, 'CERT', 100000, 5000)")
        BaseDatos.Ejecutar("DELETE FROM addFrigOdepa WHERE categoria = 7")
        BaseDatos.Ejecutar("INSERT INTO addFrigOdepa (tipoanimal, categoria, precio) VALUES (1, 7, 100)")
    End Sub

    Private Shared Function Factura() As Form
        Return Pantalla.Ventana(Of FrmGeneracionFactura)()
    End Function

    Private Shared Sub AbrirMovimiento(correlativo As Long)
        Dim movimiento As New FrmMovimiento With {.Tag = New Dictionary(Of String, String) From {{"Edicion", "True"}, {"Id", correlativo.ToString}}}
        movimiento.Show()
    End Sub

    ''' <summary>
    ''' Queues: price list 88, Grabar (posted, since it waits in the number dialog) and the number
    ''' dialog answered with numero, or cancelled when numero is Nothing.
    ''' </summary>
    Private Shared Sub Grabar(pantalla As Pantalla, numero As String, Optional abrir As Boolean = False)
        pantalla.Paso(Sub() Pantalla.Control(Of ComboBox)(Factura, "CmbCodlis").SelectedValue = 88) _
                .Paso(Sub() Factura.BeginInvoke(New Action(Sub() Pantalla.Control(Of Button)(Factura, "ButtonX1").PerformClick()))) _
                .Paso(Sub()
                          Dim dialogo = Pantalla.Ventana(Of FrmNumeroDoctoDespacho2)()
                          Pantalla.Control(Of CheckBox)(dialogo, "CheckBoxX1").Checked = abrir
                          Pantalla.Control(Of TextBox)(dialogo, "TxtNumDocto").Text = numero
                          Pantalla.Control(Of Button)(dialogo, If(numero Is Nothing, "BtnCancelar", "BtnAceptar")).PerformClick()
                      End Sub)
    End Sub

    Private Shared Function Linea(correlativo As Long, numero As Integer, columna As String) As Long
        Return CLng(BaseDatos.Valor("SELECT " & columna & " FROM addFrigMovAnimalDetalle WHERE idcorrelativo = @p0 AND linea = @p1", correlativo, numero))
    End Function

    ''' <summary>
    ''' A movement to a customer: a left half (its right one already invoiced), a right half and a
    ''' certified whole animal, at 2000 a kilo, each with the ODEPA levy of 5% of its kilos at 100,
    ''' plus the certification line at 5000. The invoice shows the movement's customer and branch at
    ''' once; after a look at the exempt invoice and back, saved as invoice 880001 with the VAT rate
    ''' of the parameters and each line's gross price, and opened after saving.
    ''' </summary>
    <Fact>
    Public Sub UnMovimientoSeFacturaConSusMitadesYLaCertificacion()
        Movimiento(8801, 88010001, 2, {100, 110, 0, 500, ""}, {120, 130, 501, 0, ""}, {90, 95, 0, 0, "C-1"})
        BaseDatos.Ejecutar("DELETE FROM venDetalle WHERE numinv = 880001")
        BaseDatos.Ejecutar("DELETE FROM venEncabezado WHERE numinv = 880001")
        Dim cliente As String() = {}
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() AbrirMovimiento(8801)) _
                .Paso(Sub() Pantalla.Control(Of Button)(Pantalla.Ventana(Of FrmMovimiento)(), "BtnFacturar").PerformClick()) _
                .Paso(Sub() cliente = {Pantalla.Control(Of TextBox)(Factura, "txtNomcte").Text, Pantalla.Control(Of ComboBox)(Factura, "CmbCodSucCliente").Text}) _
                .Paso(Sub() Pantalla.Control(Of ComboBox)(Factura, "Cmb_TipoDocto").SelectedValue = 2) _
                .Paso(Sub() Pantalla.Control(Of ComboBox)(Factura, "Cmb_TipoDocto").SelectedValue = 1)
        Grabar(pantalla, "880001", True)
        pantalla.Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        ' 200000 + 260000 + 370000 + 5000 = 835000 net; VAT 158650; levies 500 + 650 + 925.
        Assert.Contains(pantalla.Mensajes, Function(m) m.StartsWith("Documento 1 N° 880001") AndAlso m.Contains("Total: 995725"))
        Dim encabezado = Function(columna As String) CDec(BaseDatos.Valor("SELECT " & columna & " FROM venEncabezado WHERE grudoc = 10 AND coddoc = 1 AND numinv = 880001"))
        Assert.Equal({"CARNES DEL SUR", "PLANTA OSORNO"}, cliente)
        Assert.Equal({88010001D, 835000D, 158650D, 19D, 2075D, 995725D, 33D}, {encabezado("rutcte"), encabezado("neto"), encabezado("iva"), encabezado("poriva"), encabezado("totimpadi"), encabezado("total"), encabezado("codsii")})
        Assert.Equal(4, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM venDetalle WHERE numinv = 880001")))
        Assert.Equal(370000D, CDec(BaseDatos.Valor("SELECT pretot FROM venDetalle WHERE numinv = 880001 AND numlin = 3")))
        Assert.Equal(440300D, CDec(BaseDatos.Valor("SELECT preunibruto FROM venDetalle WHERE numinv = 880001 AND numlin = 3")))
        Assert.Equal("CERT", BaseDatos.Valor("SELECT codbus FROM venDetalle WHERE numinv = 880001 AND numlin = 4"))
        Assert.Equal({880001L, 880001L, 880001L, 33L}, {Linea(8801, 1, "docizquierdo"), Linea(8801, 2, "docderecho"), Linea(8801, 3, "doctotal"), Linea(8801, 3, "tipodoctotal")})
        Assert.Equal(2L, CLng(BaseDatos.Valor("SELECT estado FROM addFrigMovAnimalEnc WHERE correlativo = 8801")))
    End Sub

    ''' <summary>
    ''' A whole animal of 200,25 kilos at 2001 invoiced on the exempt invoice: no VAT, and its gross
    ''' unit price is its price, 400700,25.
    ''' </summary>
    <Fact>
    Public Sub UnaFacturaExentaNoLlevaIva()
        Movimiento(8805, 88010005, 2, {100.25, 100, 0, 0, ""})
        BaseDatos.Ejecutar("UPDATE VenListaDetalleRango SET valor1 = 2001 WHERE codlis = 88 AND codbus = 'BOV'")
        BaseDatos.Ejecutar("DELETE FROM venDetalle WHERE numinv = 880005")
        BaseDatos.Ejecutar("DELETE FROM venEncabezado WHERE numinv = 880005")
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() AbrirMovimiento(8805)) _
                .Paso(Sub() Pantalla.Control(Of Button)(Pantalla.Ventana(Of FrmMovimiento)(), "BtnFacturar").PerformClick()) _
                .Paso(Sub() Pantalla.Control(Of ComboBox)(Factura, "Cmb_TipoDocto").SelectedValue = 2)
        Grabar(pantalla, "880005")
        pantalla.Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal({0D, 400700.25D}, {CDec(BaseDatos.Valor("SELECT iva FROM venEncabezado WHERE coddoc = 2 AND numinv = 880005")), CDec(BaseDatos.Valor("SELECT preunibruto FROM venDetalle WHERE coddoc = 2 AND numinv = 880005"))})
    End Sub

    ''' <summary>
    ''' With the VAT parameter at 0 the invoice is refused before asking its number; with it back,
    ''' a cancelled number dialog saves nothing either, nor does a number already in use; the
    ''' invoice stays open.
    ''' </summary>
    <Fact>
    Public Sub SinIvaOSinNumeroNoSeGrabaNada()
        Movimiento(8802, 88010002, 2, {100, 100, 0, 0, ""})
        BaseDatos.Ejecutar("DELETE FROM venEncabezado WHERE numinv = 880002")
        BaseDatos.Ejecutar("INSERT INTO venEncabezado (grudoc, coddoc, numinv, codsii, rutcte, codbod) VALUES (10, 1, 880002, 33, 1, 1)")
        Dim abierta As Boolean
        Dim pantalla As New Pantalla
        Try
            BaseDatos.Ejecutar("UPDATE venParametros SET moniva = 0")
            pantalla.Paso(Sub() AbrirMovimiento(8802)) _
                    .Paso(Sub() Pantalla.Control(Of Button)(Pantalla.Ventana(Of FrmMovimiento)(), "BtnFacturar").PerformClick()) _
                    .Paso(Sub() Pantalla.Control(Of Button)(Factura, "ButtonX1").PerformClick()) _
                    .Paso(Sub() BaseDatos.Ejecutar("UPDATE venParametros SET moniva = 19"))
            Grabar(pantalla, Nothing)
            Grabar(pantalla, "880002")
            pantalla.Paso(Sub() abierta = Factura() IsNot Nothing) _
                    .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
            pantalla.Ejecutar(AddressOf MdlVariables.Main)
        Finally
            BaseDatos.Ejecutar("UPDATE venParametros SET moniva = 19")
        End Try

        Assert.Equal({"Iva en Cero", "Folio en Uso"}, pantalla.Mensajes)
        Assert.True(abierta)
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM venEncabezado WHERE rutcte = 88010002")))
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM venDetalle WHERE numinv = 880002")))
        Assert.Equal(0L, Linea(8802, 1, "doctotal"))
    End Sub

    ''' <summary>
    ''' Two internal movements of one customer invoiced together from "Facturación Masiva": each
    ''' whole animal at 2000 a kilo with the 5% tax 18; both movements close and leave the list.
    ''' </summary>
    <Fact>
    Public Sub DosMovimientosSeFacturanJuntos()
        Movimiento(8803, 88020003, 1, {100, 100, 0, 0, ""})
        Movimiento(8804, 88020003, 1, {75, 75, 0, 0, ""})
        BaseDatos.Ejecutar("DELETE FROM venDetalle WHERE numinv = 880003")
        BaseDatos.Ejecutar("DELETE FROM venEncabezado WHERE numinv = 880003")
        Dim masiva As Form = Nothing
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() Pantalla.Menu("Facturación Masiva")) _
                .Paso(Sub()
                          masiva = Pantalla.Ventana(Of FrmGeneracionMasiva)()
                          Pantalla.Control(Of TextBox)(masiva, "TxtRut").Text = "88020003"
                          Pantalla.Control(Of Button)(masiva, "BtnBuscar").PerformClick()
                          For Each fila As DataGridViewRow In Pantalla.Control(Of DataGridView)(masiva, "DgvMovimientos").Rows
                              fila.Cells(0).Value = True
                          Next
                          Pantalla.Control(Of Button)(masiva, "BtnFacturar").PerformClick()
                      End Sub)
        Grabar(pantalla, "880003")
        Dim quedan As Integer = -1
        pantalla.Paso(Sub() quedan = Pantalla.Control(Of DataGridView)(masiva, "DgvMovimientos").Rows.Count) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal(868000D, CDec(BaseDatos.Valor("SELECT total FROM venEncabezado WHERE numinv = 880003 AND rutcte = 88020003")))
        Assert.Equal(35000D, CDec(BaseDatos.Valor("SELECT totimpadi FROM venEncabezado WHERE numinv = 880003")))
        Assert.Equal(2, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM venDetalle WHERE numinv = 880003")))
        Assert.Equal({880003L, 880003L}, {Linea(8803, 1, "doctotal"), Linea(8804, 1, "doctotal")})
        Assert.Equal(0, quedan)
        Assert.Equal(2L, CLng(BaseDatos.Valor("SELECT MIN(estado) FROM addFrigMovAnimalEnc WHERE correlativo IN (8803, 8804)")))
    End Sub

End Class
