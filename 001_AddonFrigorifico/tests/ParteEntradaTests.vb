Imports Addon_Frigorifico

''' <summary>
''' Both tests rebuild the same movement, customer and animal types through Preparar and drive the
''' real program through Pantalla. The assembly attribute in Pantalla turns off parallel test runs,
''' so the two tests never change these shared rows at the same time.
''' </summary>
Public Class ParteEntradaTests

    ''' <summary>
    ''' Movement 90901 of customer 90901001 holds two animals: one of type 91, whose article PE-NOV
    ''' exists, worth 540901,25, and one of type 92, whose article PE-ZZZ does not. The entry part
    ''' opened from the movement and numbered with the proposed number stores the header (from
    ''' warehouse 1), one line per
    ''' animal (the unknown article with the "X" placeholders and unit 1), raises the stock of
    ''' warehouse 1 and leaves its number on the movement.
    ''' </summary>
    <Fact>
    Public Sub ParteDeEntradaDesdeElMovimientoGrabaElDocumentoYElStock()
        Preparar()
        ' The expected number is read before the run as the next free number of document type 1.
        ' For example, if the highest numinv is 41 it is 42, and with no type 1 documents ISNULL
        ' gives 0 + 1 = 1.
        Dim numero As Integer = CInt(BaseDatos.Valor("SELECT ISNULL(MAX(numinv), 0) + 1 FROM invEncabezado WHERE coddoc = 1"))

        ' Button2 of the number dialog accepts the proposed number. The cancel test presses
        ' Button1 instead.
        Dim pantalla As Pantalla = Generar(Sub(dialogo) Pantalla.Control(Of Button)(dialogo, "Button2").PerformClick())

        ' Pantalla records the text of each message box it answers, so this confirms the save
        ' message appeared.
        Assert.Contains("Documento Grabado", pantalla.Mensajes)
        Assert.Equal(CStr(numero), parteMostrada)
        ' Both sides go through CLng, so the check does not depend on the numeric type of
        ' parteentrada.
        Assert.Equal(CLng(numero), CLng(BaseDatos.Valor("SELECT parteentrada FROM addFrigMovAnimalEnc WHERE correlativo = 90901")))
        ' The four header fields are joined in SQL into one string so a single assertion checks
        ' them. Each number is converted to varchar first so that + joins text instead of adding
        ' numbers.
        Assert.Equal("1|1|90901001|INGRESO MOVIMIENTO ANIMAL", BaseDatos.Valor("SELECT CONVERT(varchar, codbod) + '|' + CONVERT(varchar, bodori) + '|' + CONVERT(varchar, rutcte) + '|' + glosa FROM invEncabezado WHERE coddoc = 1 AND numinv = @p0", numero))
        ' The text is codfam|codsub|codart|nomart|coduni|cantidad|preuni. The numbers are written
        ' from Decimals, with a comma decimal separator and the places each column returns.
        Assert.Equal("F1|S1|NOV|NOVILLO PE|2|1,0000|540901,250000", Linea(numero, 1))
        ' The price 300000 is the totalinicial of the second animal.
        Assert.Equal("X|X|X|X|1|1,0000|300000,000000", Linea(numero, 2))
        ' Each animal adds one unit of its article to warehouse 1.
        Assert.Equal(1D, CDec(BaseDatos.Valor("SELECT stock FROM InvStock WHERE codbod = 1 AND codbus = 'PE-NOV'")))
        Assert.Equal(1D, CDec(BaseDatos.Valor("SELECT stock FROM InvStock WHERE codbod = 1 AND codbus = 'PE-ZZZ'")))
    End Sub

    ''' <summary>
    ''' Cancelling the number dialog leaves folio empty: no document, no stock, no number on the movement.
    ''' </summary>
    <Fact>
    Public Sub NumeroCanceladoNoGrabaNada()
        Preparar()
        ' This counts headers of every document type, so a new header of any type fails the test.
        Dim documentos = CInt(BaseDatos.Valor("SELECT COUNT(*) FROM invEncabezado"))

        Dim pantalla As Pantalla = Generar(Sub(dialogo) Pantalla.Control(Of Button)(dialogo, "Button1").PerformClick())

        Assert.DoesNotContain("Documento Grabado", pantalla.Mensajes)
        Assert.Equal(documentos, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM invEncabezado")))
        ' The pattern covers both test articles. Preparar removed their stock, so zero means no
        ' stock row was created.
        Assert.Equal(0, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM InvStock WHERE codbus LIKE 'PE-%'")))
        ' A movement with no entry number has NULL here, which ISNULL turns into 0.
        Assert.Equal(0L, CLng(BaseDatos.Valor("SELECT ISNULL(parteentrada, 0) FROM addFrigMovAnimalEnc WHERE correlativo = 90901")))
    End Sub

    ''' <summary>
    ''' Children are deleted before their parents (stock before articles, details before the header)
    ''' and then recreated. Each test therefore starts from the same rows whatever an earlier run
    ''' left, and only rows with these keys are touched.
    ''' </summary>
    Private Shared Sub Preparar()
        BaseDatos.Ejecutar("DELETE FROM InvStock WHERE codbus LIKE 'PE-%'")
        BaseDatos.Ejecutar("DELETE FROM InvArticulos WHERE codbus LIKE 'PE-%'")
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalDetalle WHERE idcorrelativo = 90901")
        BaseDatos.Ejecutar("DELETE FROM addFrigMovAnimalEnc WHERE correlativo = 90901")
        BaseDatos.Ejecutar("DELETE FROM conCtacte WHERE rutcte = 90901001")
        BaseDatos.Ejecutar("DELETE FROM addFrigTipoAnimal WHERE tipoanimal IN (91, 92)")
        BaseDatos.Ejecutar("INSERT INTO addFrigTipoAnimal (tipoanimal, descripcion, codbus) VALUES (91, 'NOVILLO PE', 'PE-NOV')")
        ' Type 92 points at PE-ZZZ, which never gets an InvArticulos row. This gives the
        ' unknown-article line.
        BaseDatos.Ejecutar("INSERT INTO addFrigTipoAnimal (tipoanimal, descripcion, codbus) VALUES (92, 'OTRO PE', 'PE-ZZZ')")
        BaseDatos.Ejecutar("INSERT INTO conCtacte (rutcte, digcte, nomcte) VALUES (90901001, '1', 'GANADERA PE')")
        BaseDatos.Ejecutar("INSERT INTO InvArticulos (codbus, codfam, codsub, codart, nomart, coduni) VALUES ('PE-NOV', 'F1', 'S1', 'NOV', 'NOVILLO PE', 2)")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalEnc (correlativo, destino, rut, tipoorigen, tiporeferencia) VALUES (90901, 1, 90901001, 1, 1)")
        ' totalinicial 540901.25 becomes the price of the first entry line.
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, categoria, totalinicial) VALUES (90901, 1, 91, 2, 540901.25)")
        BaseDatos.Ejecutar("INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, categoria, totalinicial) VALUES (90901, 2, 92, 3, 300000)")
    End Sub

    ''' <summary>
    ''' Opens movement 90901 from the movement list, opens its entry part and saves it, answering the
    ''' number dialog with numero; parteMostrada keeps the entry number the movement shows.
    ''' </summary>
    Private Shared parteMostrada As String

    ''' <summary>
    ''' Five steps are queued and played in order while MdlVariables.Main runs on Pantalla's UI
    ''' thread. numero decides how the number dialog is answered.
    ''' </summary>
    Private Shared Function Generar(numero As Action(Of FrmNumeroCorrelativo)) As Pantalla
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() Pantalla.Menu("Movimientos")) _
                .Paso(Sub()
                          Dim lista = Pantalla.Ventana(Of ayuMovimientos)()
                          Pantalla.Control(Of TextBox)(lista, "TxtFicha").Text = "90901"
                          ' FILTRAR is called directly so the list shows movement 90901 before its
                          ' row is edited.
                          lista.FILTRAR()
                          ' If no "Editar" entry exists, First throws and Pantalla reports the
                          ' step as failed.
                          Pantalla.Control(Of DataGridView)(lista, "dgvAyuda").ContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "Editar").PerformClick()
                      End Sub) _
                .Paso(Sub() Pantalla.Control(Of DevComponents.DotNetBar.ButtonX)(Pantalla.Ventana(Of FrmMovimiento)(), "BtnParteEntrada").PerformClick()) _
                .Paso(Sub()
                          ' The click below may not return while the number dialog is open, so the
                          ' dialog is answered from a timer started before the click. The timer
                          ' checks every 100 ms.
                          Dim reloj As New Windows.Forms.Timer With {.Interval = 100}
                          AddHandler reloj.Tick, Sub()
                                                     Dim dialogo = Pantalla.Ventana(Of FrmNumeroCorrelativo)()
                                                     ' Ventana returns Nothing until the dialog exists,
                                                     ' so the timer keeps waiting.
                                                     If dialogo Is Nothing OrElse Not dialogo.Visible Then Return
                                                     ' The timer is stopped before numero runs, so the
                                                     ' dialog is answered only once.
                                                     reloj.Stop()
                                                     numero(dialogo)
                                                 End Sub
                          reloj.Start()
                          Pantalla.Control(Of DevComponents.DotNetBar.ButtonX)(Pantalla.Ventana(Of GeneracionParteEntrada)(), "ButtonX1").PerformClick()
                      End Sub) _
                .Paso(Sub()
                          ' The number shown on the movement after the save is kept for the first
                          ' test to compare with numero.
                          parteMostrada = Pantalla.Control(Of Control)(Pantalla.Ventana(Of FrmMovimiento)(), "TxtParteEntrada").Text
                          ' Closing the menu ends the program's run, so Ejecutar can return.
                          Pantalla.Ventana(Of FrmMenu)().Close()
                      End Sub)
        pantalla.Ejecutar(AddressOf MdlVariables.Main)
        Return pantalla
    End Function

    Private Shared Function Linea(numero As Integer, numlin As Integer) As String
        Const donde As String = " FROM invDetalle WHERE coddoc = 1 AND numinv = @p0 AND numlin = @p1"
        ' The text fields are joined in SQL. Cantidad and preuni are read separately through CDec
        ' so their decimal text is built in VB.
        Return BaseDatos.Valor("SELECT codfam + '|' + codsub + '|' + codart + '|' + nomart + '|' + CONVERT(varchar, coduni)" & donde, numero, numlin) &
            "|" & CDec(BaseDatos.Valor("SELECT cantidad" & donde, numero, numlin)) & "|" & CDec(BaseDatos.Valor("SELECT preuni" & donde, numero, numlin))
    End Function

End Class
