' Opens a Stimulsoft designer on one of two report templates stored as binary in the
' AddFrigFormatos table, chosen by the first element of the String array passed in the form's Tag
' (1 for the weighing template "plantillaPesaje", 2 for "plantillaOrdenFaena"). On load,
' cargar_reporte reads the template through Obtener_Reporte, registers a sample dataset and hands
' the report to the designer control. The designer's save, open and close actions are taken over
' by global event handlers: save writes the template back to the table, open loads an .mrt file
' from disk, and close compares the report's change stamp with the one taken at load to decide
' whether to ask about saving. Guardar_reporte and Obtener_Reporte both key the row by the name
' picked from tipo, so tipo must be set before either runs.
Imports System.IO
Imports System.Data.SqlClient
Imports Stimulsoft.Report
Public Class FrmDiseñadorPesaje
    Dim preguntar As Boolean = False
    ''' <summary>
    ''' Snapshot of the report's ReportChanged value taken when the template is loaded, so the close
    ''' handler can tell whether anything was edited since.
    ''' </summary>
    Dim fecha_cambio As Date
    ''' <summary>
    ''' Template selector read from the Tag: 1 picks the weighing template, 2 the slaughter order
    ''' template; any other value matches no Case branch.
    ''' </summary>
    Dim tipo As Short
    Public iddoc As String
    Dim detalleMov As ClsDetalleMovAnimal

    Public Sub New()

        InitializeComponent()
        ' These are global Stimulsoft events, so the handlers run for any designer opened in the
        ' process, not only this form's, until FormClosed removes them.
        AddHandler Stimulsoft.Report.StiOptions.Engine.GlobalEvents.SavingReportInDesigner, AddressOf GlobalEvents_SavingReportInDesigner
        AddHandler Stimulsoft.Report.StiOptions.Engine.GlobalEvents.LoadingReportInDesigner, AddressOf GlobalEvents_LoadingReportInDesigner
        AddHandler Stimulsoft.Report.StiOptions.Engine.GlobalEvents.ClosingDesigner, AddressOf GlobalEvents_ClosingReportInDesigner

    End Sub

    ''' <summary>
    ''' Each AddressOf builds a delegate equal to the one added in the constructor, so RemoveHandler
    ''' finds and drops it.
    ''' </summary>
    Private Sub FrmDiseñadorPesaje_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        RemoveHandler Stimulsoft.Report.StiOptions.Engine.GlobalEvents.SavingReportInDesigner, AddressOf GlobalEvents_SavingReportInDesigner
        RemoveHandler Stimulsoft.Report.StiOptions.Engine.GlobalEvents.LoadingReportInDesigner, AddressOf GlobalEvents_LoadingReportInDesigner
        RemoveHandler Stimulsoft.Report.StiOptions.Engine.GlobalEvents.ClosingDesigner, AddressOf GlobalEvents_ClosingReportInDesigner
    End Sub

    ''' <summary>
    ''' Tag must hold a String array; Datos(0) is converted to Short implicitly, so a non-numeric
    ''' value throws here before anything loads.
    ''' </summary>
    Private Sub FrmDiseñadorPesaje_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is shown first because cargar_reporte may prompt the user or close the form.
        Me.Show()
        Dim Datos(3) As String
        Datos = Me.Tag
        tipo = Datos(0)
        cargar_reporte()
    End Sub

    Private Sub GlobalEvents_LoadingReportInDesigner(ByVal sender As Object, ByVal e As Stimulsoft.Report.Design.StiLoadingObjectEventArgs)
        Dim report = New Stimulsoft.Report.StiReport()
        ' Marking the event processed stops the designer's own open dialog; the chosen file
        ' replaces the content of the report already in the control.
        e.Processed = True
        Dim myStream As Stream = Nothing
        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.InitialDirectory = "c:\"
        openFileDialog1.Filter = "txt files (*.mrt)|*.mrt"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True
        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                myStream = openFileDialog1.OpenFile()
                If (myStream IsNot Nothing) Then StiDesignerControl1.Report.Load(myStream)
            Catch ex As System.Exception
                MessageBox.Show("Cannot read file from disk. Original error: " & ex.Message)
            Finally
                ' Runs whether the load succeeded or failed, so the file handle is released in
                ' both cases.
                If (myStream IsNot Nothing) Then myStream.Close()
            End Try
        End If

    End Sub

    Private Sub GlobalEvents_SavingReportInDesigner(ByVal sender As Object, ByVal e As Stimulsoft.Report.Design.StiSavingObjectEventArgs)
        ' Leaving without setting Processed lets the designer's default save run when there is no
        ' report.
        If StiDesignerControl1.Report Is Nothing Then Return
        e.Processed = True
        Guardar_reporte(False)
    End Sub

    Private Sub GlobalEvents_ClosingReportInDesigner(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If StiDesignerControl1.Report Is Nothing Then Return
        ' Equal stamps mean no edit since load, so the designer is just hidden without a prompt.
        If fecha_cambio = StiDesignerControl1.Report.ReportChanged Then
            Me.Hide()
            e.Cancel = False
            Return
        End If
        Select Case Pregunta_Msgbox("¿Desea Guardar los Cambios?", "Confirmación")
            Case vbYes
                If Guardar_reporte(False) Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            Case vbNo
                Me.Hide()
                ' Answering No discards the edits by dropping the report from the control.
                StiDesignerControl1.Report = Nothing
            Case vbCancel
                e.Cancel = True
        End Select

    End Sub
    ''' <summary>
    ''' Returns True unless any step throws; the caller uses the result to decide whether to reload
    ''' or let the designer close.
    ''' </summary>
    Private Function Guardar_reporte(ByVal nuevo As Boolean) As Boolean
        Guardar_reporte = True
        Try
            Dim bArchivo As New MemoryStream()
            StiDesignerControl1.Report.Save(bArchivo)
            Dim datosReporte() As Byte = bArchivo.ToArray()
            Dim conexion As New SqlConnection(StrCon)
            Dim command As String = ""
            If nuevo Then
                ' With nuevo the row is only inserted when missing, so an existing template is
                ' never overwritten on this path.
                command = "   IF NOT EXISTS (SELECT nombre_archivo FROM AddFrigFormatos WHERE nombre_archivo=@nombre_archivo)"
                command += "  BEGIN "
                command += "      INSERT INTO AddFrigFormatos(nombre_archivo,archivo,loging,fecing,logmod,fecmod)"
                command += "      VALUES(@nombre_archivo,@FileData,@login_id,GETDATE(),@login_id,GETDATE())"
                command += "  END"
            Else
                ' Otherwise the command inserts the row if missing or else updates its blob,
                ' editor login and modification time.
                command = "   IF NOT EXISTS (SELECT nombre_archivo FROM AddFrigFormatos WHERE nombre_archivo=@nombre_archivo)"
                command += "  BEGIN "
                command += "      INSERT INTO AddFrigFormatos(nombre_archivo,archivo,loging,fecing,logmod,fecmod)"
                command += "      VALUES(@nombre_archivo,@FileData,@login_id,GETDATE(),@login_id,GETDATE())"
                command += "  END"
                command += "  ELSE"
                command += "  BEGIN"
                command += "     UPDATE AddFrigFormatos"
                command += "     SET archivo = @FileData"
                command += "     , logmod= @login_id "
                command += "     , fecmod = GETDATE()"
                command += "     WHERE nombre_archivo=@nombre_archivo "
                command += "  END"

            End If

            Dim cmd As New SqlCommand(command, conexion)
            cmd.Parameters.Clear()
            ' With a tipo other than 1 or 2 @nombre_archivo is never added, so ExecuteNonQuery
            ' fails and the Catch returns False.
            Select Case tipo
                Case 1
                    cmd.Parameters.Add(New SqlParameter("@nombre_archivo", "plantillaPesaje"))
                Case 2
                    cmd.Parameters.Add(New SqlParameter("@nombre_archivo", "plantillaOrdenFaena"))
            End Select
            cmd.Parameters.Add(New SqlParameter("@login_id", login_id))
            cmd.Parameters.Add(New SqlParameter("@FileData", datosReporte))
            ' Using disposes the connection even when ExecuteNonQuery throws.
            Using conexion
                conexion.Open()
                cmd.ExecuteNonQuery()
                conexion.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Guardar_reporte = False
        End Try

    End Function
    Public Sub cargar_reporte()
        detalleMov = New ClsDetalleMovAnimal(StrCon)

        Select Case tipo
            Case 1
                Me.Text = "Diseñador de Pesaje"
            Case 2
                Me.Text = "Diseñador de Orden Faena"
        End Select

        Dim report = New StiReport
        report = Obtener_Reporte()
        ' Nothing comes back both when no row exists and when the query itself fails, so a
        ' database error also leads to this prompt.
        If IsNothing(report) Then
            Select Case PreguntaSimple_Msgbox("No existe Formato ¿Desea Crear uno en Blanco?", "Confirmación")
                Case vbYes
                    ' A blank template is stored first and then reloaded through the same path, so
                    ' the designer always edits the copy from the database. If the save fails, the
                    ' designer closes.
                    report = New StiReport
                    StiDesignerControl1.Report = report
                    If Guardar_reporte(True) Then cargar_reporte() Else Me.Close()
                Case Else
                    Me.Close()
            End Select
        Else
            report.PreviewMode = Stimulsoft.Report.StiPreviewMode.Standard
            Dim adaptador As String = ""

            Dim dtsAdaptado As New DataSet
            ' Ds_Plantilla supplies the data the designer shows for the chosen template, called
            ' with tipo and 0.
            Select Case tipo
                Case 1
                    dtsAdaptado = detalleMov.Ds_Plantilla(1, 0)
                Case 2
                    dtsAdaptado = detalleMov.Ds_Plantilla(2, 0)
            End Select



            ' A Nothing dataset leaves the report without registered data but still opens it.
            If Not IsNothing(dtsAdaptado) Then
                report.RegData(dtsAdaptado)
            End If

            ' Taken after RegData and before the report reaches the control, so later edits in the
            ' designer change ReportChanged relative to this value.
            fecha_cambio = report.ReportChanged

            Select Case tipo
                Case 1
                    report.ReportName = "Pesaje "
                Case 2
                    report.ReportName = "Orden Faena "
            End Select
            StiDesignerControl1.Report = report
            StiDesignerControl1.Show()
        End If
    End Sub

    ''' <summary>
    ''' Loads the template row for the current tipo; an empty result makes Rows(0) throw, which the
    ''' Catch turns into Nothing.
    ''' </summary>
    Private Function Obtener_Reporte() As StiReport
        Dim Reporte_Vacio As Integer = 1
        Dim reporte As New StiReport
        Dim consulta As String = ""

        Try
            Dim conexion As New SqlConnection(StrCon)
            consulta = "Select nombre_archivo,archivo FROM AddFrigFormatos WHERE nombre_archivo= @nombre_archivo"
            Dim adaptar As New SqlDataAdapter(consulta, conexion)
            adaptar.SelectCommand.Parameters.Clear()
            Select Case tipo
                Case 1
                    adaptar.SelectCommand.Parameters.AddWithValue("@nombre_archivo", "plantillaPesaje")
                Case 2
                    adaptar.SelectCommand.Parameters.AddWithValue("@nombre_archivo", "plantillaOrdenFaena")
            End Select

            Dim ds As New DataSet
            adaptar.Fill(ds, "Archivos")
            ' The archivo column is converted to a Byte array; a NULL value throws and is likewise
            ' reported as Nothing.
            Dim datosReporte() As Byte = ds.Tables("Archivos").Rows(0).Item("archivo")
            reporte.Load(datosReporte)
            Return reporte
        Catch ex As Exception
            Return Nothing

        End Try
    End Function


End Class
