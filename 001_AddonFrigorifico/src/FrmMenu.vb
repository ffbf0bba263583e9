''' <summary>
''' The add-on's main window: one menu entry per screen. AbriDocumento shows the sales document
''' that other screens and the report viewer name.
''' </summary>
Public Class FrmMenu

    ''' <summary>
    ''' From the TestVentas setting; the sales screens offer their test options only when True.
    ''' </summary>
    Public TestVentas As Boolean

    Private Sub MnuRevalorizaEntradas_Click(sender As Object, e As EventArgs) Handles MnuRevalorizaEntradas.Click
        FrmRevalorizaEntradas.Show()
    End Sub

    Private Sub MnuMovimientos_Click(sender As Object, e As EventArgs) Handles MnuMovimientos.Click
        Dim lista As New ayuMovimientos
        lista.Show()
    End Sub

    Private Sub MnuOrdenesFaena_Click(sender As Object, e As EventArgs) Handles MnuOrdenesFaena.Click
        Dim lista As New ayuOrdenFaena
        lista.Show()
    End Sub

    Private Sub MnuPredios_Click(sender As Object, e As EventArgs) Handles MnuPredios.Click
        AbrirPrediosFerias(1)
    End Sub

    Private Sub MnuFerias_Click(sender As Object, e As EventArgs) Handles MnuFerias.Click
        AbrirPrediosFerias(2)
    End Sub

    ''' <summary>
    ''' tipo 1 lists the farms and 2 the fairs.
    ''' </summary>
    Private Sub AbrirPrediosFerias(tipo As Integer)
        Dim lista As New FrmPrediosFerias
        lista.Tag = tipo
        lista.Show()
    End Sub

    Private Sub MnuDisenoPesaje_Click(sender As Object, e As EventArgs) Handles MnuDisenoPesaje.Click
        AbrirDiseñador("1")
    End Sub

    Private Sub MnuDisenoOrdenFaena_Click(sender As Object, e As EventArgs) Handles MnuDisenoOrdenFaena.Click
        AbrirDiseñador("2")
    End Sub

    ''' <summary>
    ''' Opens the template designer; tipo 1 is the weighing template and 2 the slaughter order one.
    ''' </summary>
    Private Sub AbrirDiseñador(tipo As String)
        Dim diseñador As New FrmDiseñadorPesaje
        diseñador.Tag = New String() {tipo}
        diseñador.Show()
    End Sub

    ''' <summary>
    ''' Shows the sales document of that type, group and number, read through ClsEncDoc.
    ''' </summary>
    Public Sub AbriDocumento(coddoc As String, grudoc As String, numinv As String)
        codigodoc = coddoc
        Dim documento As New ClsEncDoc(StrCon)
        documento.grudoc = grudoc
        documento.numinv = numinv
        If documento.Leer Then
            Info_Msgbox("Documento " & coddoc & " N° " & numinv & vbCrLf &
                        "Fecha: " & documento.fecdoc & vbCrLf &
                        "Cliente: " & documento.rutcte & vbCrLf &
                        "Neto: " & documento.neto & vbCrLf &
                        "IVA: " & documento.iva & vbCrLf &
                        "Total: " & documento.total, "Documento")
        Else
            Alerta_Msgbox("No existe el Documento " & coddoc & " N° " & numinv, "Alerta")
        End If
    End Sub

    Private Sub MnuInformeFaena_Click(sender As Object, e As EventArgs) Handles MnuInformeFaena.Click
        AbrirInformePeriodo("Reports002")
    End Sub

    Private Sub MnuInformeFaenaSag_Click(sender As Object, e As EventArgs) Handles MnuInformeFaenaSag.Click
        AbrirInformePeriodo("Reports003")
    End Sub

    ''' <summary>
    ''' The slaughter record of the movement picked in ayuMovimientos, whose double click leaves
    ''' its number in retornointeger.
    ''' </summary>
    Private Sub MnuRegistroFaena_Click(sender As Object, e As EventArgs) Handles MnuRegistroFaena.Click
        retornointeger = 0
        Using ayuda As New ayuMovimientos
            ayuda.ShowDialog()
        End Using
        If retornointeger = 0 Then Exit Sub
        Dim informe As Object = CargarInforme("Reports004")
        informe.idcorrelativo = retornointeger
        MostrarInforme(informe)
    End Sub

    ''' <summary>
    ''' Asks for the period and shows the report of that assembly for it.
    ''' </summary>
    Private Sub AbrirInformePeriodo(ensamblado As String)
        Dim rango As New FrmRangoFechas
        If rango.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim informe As Object = CargarInforme(ensamblado)
        informe.FECINI = rango.DtpDesde.Value.Date
        informe.FECFIN = rango.DtpHasta.Value.Date
        If ensamblado = "Reports002" Then informe.subtitulo = String.Format("Desde {0:dd-MM-yyyy} Hasta {1:dd-MM-yyyy}", rango.DtpDesde.Value, rango.DtpHasta.Value)
        MostrarInforme(informe)
    End Sub

    ''' <summary>
    ''' The report class of that assembly (the three reports all name theirs Reports.Report) with
    ''' the company's RUT, and every connection it names, CONECCIONPELVINEX too, on StrCon.
    ''' </summary>
    Private Function CargarInforme(ensamblado As String) As Stimulsoft.Report.StiReport
        Dim informe As Object = Reflection.Assembly.Load(ensamblado).CreateInstance("Reports.Report")
        Dim bases As Stimulsoft.Report.Dictionary.StiDatabaseCollection = informe.Dictionary.Databases
        For Each bd As Stimulsoft.Report.Dictionary.StiSqlDatabase In bases
            bd.ConnectionString = StrCon
        Next
        If bases("CONECCIONPELVINEX") Is Nothing Then
            bases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("CONECCIONPELVINEX", "CONECCIONPELVINEX", StrCon, False))
        End If
        informe.RutEmpresa = rutempresa
        Return informe
    End Function

    Private Sub MostrarInforme(informe As Stimulsoft.Report.StiReport)
        Dim visor As New FrmVisorStimulsoft
        visor.Show()
        visor.StiViewerControl1.Report = informe
    End Sub

    Private Sub MnuGeneracionMasiva_Click(sender As Object, e As EventArgs) Handles MnuGeneracionMasiva.Click
        Dim masiva As New FrmGeneracionMasiva
        masiva.Show()
    End Sub

    Private Sub MnuSalir_Click(sender As Object, e As EventArgs) Handles MnuSalir.Click
        Me.Close()
    End Sub

End Class
