Imports Addon_Frigorifico

''' <summary>
''' The tests share the StrCon global, so each one sets it through Iniciar, either directly or by
''' way of BaseDatos, before using it.
''' </summary>
Public Class BodegaTests

    <Fact>
    Public Sub BodegaLeeLoQueGraboYLuegoLoActualiza()
        BaseDatos.Ejecutar("DELETE FROM Bodega")
        MdlVariables.Iniciar()
        ' The accent and the apostrophe check that the name survives the save and the read
        ' unchanged.
        Dim nueva As New Bodega(StrCon) With {.codbod = "3", .nombod = "Cámara D'Frío"}
        nueva.Grabar()

        Dim leida As New Bodega(StrCon) With {.codbod = "3"}
        Assert.True(leida.Leer())
        Assert.Equal("Cámara D'Frío", leida.nombod)
        leida.nombod = "Despacho"
        leida.Grabar()

        Dim otra As New Bodega(StrCon) With {.codbod = "3"}
        Assert.True(otra.Leer())
        Assert.Equal("Despacho", otra.nombod)
        Assert.False(New Bodega(StrCon) With {.codbod = "4"}.Leer())
        ' A code that is not a number is neither read nor stored.
        Assert.False(New Bodega(StrCon) With {.codbod = "B1", .nombod = "Otra"}.Grabar())
        Assert.False(New Bodega(StrCon) With {.codbod = "B1"}.Leer())
        ' A single row shows that the second save replaced the name of code 3 rather than adding a
        ' row, and that the B1 save stored nothing.
        Assert.Equal(1, CInt(BaseDatos.Valor("SELECT COUNT(*) FROM Bodega")))
    End Sub

    ''' <summary>
    ''' A duplicate key through EjecutarSQL with Nuevo sets pkregistro and returns False; the
    ''' failure is logged and shown.
    ''' </summary>
    <Fact>
    Public Sub UnaClaveDuplicadaMarcaPkregistro()
        BaseDatos.Ejecutar("DELETE FROM Bodega")
        ' Code 8 is laid down first so that the insert below breaks the key.
        BaseDatos.Ejecutar("INSERT INTO Bodega (codbod, nombod) VALUES (8, 'Central')")
        Dim bd As New BD(StrCon)
        Dim resultado As Boolean = True
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub() resultado = bd.EjecutarSQL("INSERT INTO Bodega (codbod, nombod) VALUES (8, 'Otra')", Nuevo:=True))
        pantalla.Ejecutar(AddressOf MdlVariables.Iniciar)

        Assert.False(resultado)
        Assert.True(bd.pkregistro)
        ' Two messages are expected, and the second must be the logged key error.
        Assert.Equal(2, pantalla.Mensajes.Count)
        Assert.StartsWith("ERROR ADDON - ‘2627 ", pantalla.Mensajes(1))
        ' A statement that succeeds clears pkregistro, so the flag reflects only the last call;
        ' this one also takes code 8 back out.
        Assert.True(bd.EjecutarSQL("DELETE FROM Bodega WHERE codbod = 8", Nuevo:=True))
        Assert.False(bd.pkregistro)
    End Sub

    ''' <summary>With the server out of reach, reads find nothing and a save is shown as failed.</summary>
    <Fact>
    Public Sub SinServidorNadaSeLeeNiSeDaPorGrabado()
        Dim resultados As New List(Of Boolean)
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub()
                          ' Port 1 on the local host with a one-second timeout makes each attempt
                          ' fail quickly. If StrCon holds neither the server name nor that timeout
                          ' text, Replace leaves it as it was.
                          StrCon = StrCon.Replace(mi_Servidor, "127.0.0.1,1").Replace("Connect Timeout=40", "Connect Timeout=1")
                          resultados.Add(New Bodega(StrCon) With {.codbod = "8"}.Leer())
                          resultados.Add(New CenCosto(StrCon) With {.codcen = "8"}.Leer())
                          resultados.Add(New Bodega(StrCon) With {.codbod = "8", .nombod = "Otra"}.Grabar())
                      End Sub)
        pantalla.Ejecutar(AddressOf MdlVariables.Iniciar)
        ' Iniciar rebuilds StrCon so that later tests reach the configured server again.
        MdlVariables.Iniciar()

        Assert.Equal({False, False, False}, resultados)
        Assert.NotEmpty(pantalla.Mensajes)
    End Sub

End Class
