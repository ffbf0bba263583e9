Imports Addon_Frigorifico

''' <summary>
''' Starts the program through MdlVariables.Main and checks the menu's entries, the chosen company
''' and its connection string, and the number format.
''' </summary>
Public Class InicioTests

    <Fact>
    Public Sub ElInicioMuestraElMenuConSusEntradas()
        Dim textos As New List(Of String)
        Dim menu As FrmMenu = Nothing
        Dim pantalla As New Pantalla
        pantalla.Paso(Sub()
                          menu = Pantalla.Ventana(Of FrmMenu)()
                          textos = Pantalla.Entradas(menu.MainMenuStrip.Items).Select(Function(i) i.Text).ToList()
                          menu.Close()
                      End Sub)
        pantalla.Ejecutar(AddressOf MdlVariables.Main)
        Assert.Contains("Revalorizar Entradas", textos)
        Assert.Contains("Diseñador de Pesaje", textos)
        Assert.Contains("Diseñador de Orden Faena", textos)
        Assert.True(menu.TestVentas)
        Assert.Equal("91953000", empresa_id)
        Assert.Contains("Initial Catalog=Peldarex_91953000", StrCon)
        ' N1 must print 1234.5 as "1.234,5", with dot grouping and a comma decimal, as the report
        ' tests' weights such as "1.080,5" assume.
        Assert.Equal("1.234,5", (1234.5).ToString("N1"))
    End Sub

End Class
