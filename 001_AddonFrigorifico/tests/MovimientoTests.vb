Imports Addon_Frigorifico

Public Class MovimientoTests

    Private Shared Sub Limpiar(desde As Integer, hasta As Integer)
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalEnc WHERE correlativo BETWEEN @p0 AND @p1", desde, hasta)
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalDetalle WHERE idcorrelativo BETWEEN @p0 AND @p1", desde, hasta)
        BaseDatos.Ejecutar("DELETE FROM addFrigDeco WHERE idcorrelativo BETWEEN @p0 AND @p1", desde, hasta)
    End Sub

    Private Shared Sub Cliente(rut As Integer, nombre As String)
        BaseDatos.Ejecutar("DELETE FROM conCtacte WHERE rutcte = @p0", rut)
        BaseDatos.Ejecutar("INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (@p0, 'K', @p1)", rut, nombre)
    End Sub

    Private Shared Function C(Of T As Control)(ventana As Form, nombre As String) As T
        Return Pantalla.Control(Of T)(ventana, nombre)
    End Function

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
        Limpiar(7100, 7199)
        Cliente(76100100, "AGRICOLA LOS AROMOS")
        BaseDatos.Ejecutar("DELETE FROM addFrigPrediosFerias WHERE tipo = 1 AND linea = 71")
        BaseDatos.Ejecutar("INSERT INTO addFrigPrediosFerias (tipo, linea, codigo, descripcion, comuna, ciudad) VALUES (1, 71, 710, 'FUNDO EL ROBLE', 10301, 'OSORNO')")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut) VALUES (7100, 1, 76100100)")
        Dim siguiente = CInt(BaseDatos.Valor("SELECT MAX(correlativo) FROM addFrigMovAnimalEnc")) + 1
        Dim propuesto = "", comuna = "", origen = "", lineas = 0, higado As Object = Nothing
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() Pantalla.Menu("Movimientos")) _
                .Paso(Sub() Contextual(Pantalla.Ventana(Of ayuMovimientos)(), "Nuevo")) _
                .Paso(Sub()
                          Dim frm = Pantalla.Ventana(Of FrmMovimiento)()
                          C(Of ComboBox)(frm, "CmbDestino").SelectedIndex = 1
                          C(Of TextBox)(frm, "TxtRut").Text = "76100100"
                          C(Of ComboBox)(frm, "CmbOrigenPredioFeria").SelectedValue = 710
                          C(Of ComboBox)(frm, "CmbRegion").SelectedValue = 10
                          C(Of ComboBox)(frm, "CmbComcte").SelectedValue = 10301
                          C(Of TextBox)(frm, "TxtGuiaFactura").Text = "5511"
                          Dim lineasGrilla = C(Of DataGridView)(frm, "DgvProceso")
                          lineasGrilla.Rows.Add(Nothing, 1, "A-101", "450,5", 1000, 450500, "", 0, 0, 0, 1, 4, "C1", 0, 0, "", "", "")
                          lineasGrilla.Rows.Add(Nothing, 1, "A-102", "430", 1000, 430000, "", 0, 0, 0, 2, 4, "C2", 0, 2, "", "", "")
                          C(Of DataGridView)(frm, "DgvDeco").Rows(0).Cells("higado").Value = 3
                          frm.BeginInvoke(Sub() C(Of Button)(frm, "BtnGrabar").PerformClick())
                      End Sub) _
                .Paso(Sub()
                          Dim numero = Pantalla.Ventana(Of FrmNumeroDoctoInv)()
                          propuesto = C(Of TextBox)(numero, "TxtNumDocto").Text
                          C(Of TextBox)(numero, "TxtNumDocto").Text = "7100"
                          C(Of Button)(numero, "BtnAceptar").PerformClick()
                          C(Of TextBox)(numero, "TxtNumDocto").Text = "7101"
                          C(Of Button)(numero, "BtnAceptar").PerformClick()
                      End Sub) _
                .Paso(Sub()
                          Pantalla.Ventana(Of FrmMovimiento)().Close()
                          Dim lista = Pantalla.Ventana(Of ayuMovimientos)()
                          C(Of TextBox)(lista, "TxtFicha").Text = "7101"
                          lista.FILTRAR()
                          Contextual(lista, "Editar")
                      End Sub) _
                .Paso(Sub()
                          Dim frm = Pantalla.Ventana(Of FrmMovimiento)()
                          comuna = C(Of ComboBox)(frm, "CmbComcte").Text
                          origen = C(Of ComboBox)(frm, "CmbOrigenPredioFeria").Text
                          Dim grilla = C(Of DataGridView)(frm, "DgvProceso")
                          lineas = grilla.Rows.Count - 1
                          higado = C(Of DataGridView)(frm, "DgvDeco").Rows(0).Cells("higado").Value
                          grilla.Rows(0).Cells("ColumnKgsInicial").Value = "455"
                          grilla.Rows.RemoveAt(1)
                          C(Of Button)(frm, "BtnGrabar").PerformClick()
                      End Sub) _
                .Paso(Sub() Pantalla.Ventana(Of FrmMenu)().Close())
        pantalla.Ejecutar(AddressOf MdlVariables.Main)

        Assert.Equal(siguiente.ToString, propuesto)
        Assert.Equal({"Documento YA Existe", "Movimiento N° 7101 Grabado Correctamente", "Movimiento N° 7101 Grabado Correctamente"}, pantalla.Mensajes)
        Assert.Equal("Osorno", comuna)
        Assert.Equal("FUNDO EL ROBLE", origen)
        Assert.Equal(2, lineas)
        Assert.Equal(3L, CLng(higado))
        Assert.Equal(2L, CLng(BaseDatos.Valor("SELECT destino FROM addFrigMovAnimalEnc WHERE correlativo = 7101")))
        Assert.Equal(10301L, CLng(BaseDatos.Valor("SELECT comuna FROM addFrigMovAnimalEnc WHERE correlativo = 7101")))
        Assert.Equal(1, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM addFrigMovAnimalDetalle WHERE idcorrelativo = 7101")))
        Assert.Equal(455D, CDec(BaseDatos.Valor("SELECT kgsinicial FROM addFrigMovAnimalDetalle WHERE idcorrelativo = 7101 AND linea = 1")))
        Assert.Equal(3L, CLng(BaseDatos.Valor("SELECT higado FROM addFrigDeco WHERE idcorrelativo = 7101")))
    End Sub

End Class
