Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Threading

''' <summary>
''' Globals and common functions of the add-on, and its start: Main reads the settings, connects to
''' the company catalog and runs FrmMenu.
''' </summary>
Public Module MdlVariables

    Public StrCon As String
    Public mi_Servidor As String
    Public user As String
    Public pass As String
    Public empresa_id As String
    Public login_id As String
    Public rutempresa As String
    Public DirDelLog As String
    Public FechaSrv As Date

    Public codigodoc As String
    Public folio As String
    Public grupodoc As String
    Public codigogru As String
    Public codigobus As String
    Public codigocte As String
    Public codigosuc As String
    Public numerodoc As Integer
    Public retornointeger As Integer
    Public abrirdoc As Boolean
    Public bodori As Integer
    Public boddes As Integer
    Public largo_glosa_detalle As Integer

    Sub Main()
        Iniciar()
        Application.EnableVisualStyles()
        Application.Run(FrmMenu)
    End Sub

    ''' <summary>
    ''' Sets the es-CL culture, fills the globals from the settings and points StrCon at the
    ''' company catalog.
    ''' </summary>
    Public Sub Iniciar()
        Dim cultura As New CultureInfo("es-CL")
        Thread.CurrentThread.CurrentCulture = cultura
        Thread.CurrentThread.CurrentUICulture = cultura
        CultureInfo.DefaultThreadCurrentCulture = cultura
        CultureInfo.DefaultThreadCurrentUICulture = cultura

        Dim config = ConfigurationManager.AppSettings
        mi_Servidor = config("Servidor")
        user = config("Usuario")
        pass = config("Clave")
        empresa_id = config("empresa_id")
        login_id = config("login_id")
        rutempresa = empresa_id
        DirDelLog = config("DirDelLog")
        FechaSrv = Now
        FrmMenu.TestVentas = CBool(config("TestVentas"))

        Dim oConexion As New ClsConexion
        oConexion.BDD_("Peldarex_" & empresa_id)
    End Sub

    ''' <summary>
    ''' Appends the message and its detail to the day's log file in dir; when mostrar is True it
    ''' also shows the message with the given icon and title.
    ''' </summary>
    Public Sub Log(dir As String, mensaje As String, detalle As String, mostrar As Boolean, icono As MessageBoxIcon, titulo As String)
        Try
            If String.IsNullOrEmpty(dir) Then dir = "."
            Directory.CreateDirectory(dir)
            File.AppendAllText(Path.Combine(dir, "AddonFrigorifico_" & Now.ToString("yyyyMMdd") & ".log"),
                               Now.ToString("dd-MM-yyyy HH:mm:ss") & " [" & login_id & "] " & mensaje & " " & detalle & Environment.NewLine)
        Catch ex As Exception
        End Try
        If mostrar Then MessageBox.Show(mensaje, titulo, MessageBoxButtons.OK, icono)
    End Sub

    Public Function Pregunta_Msgbox(mensaje As String, titulo As String) As DialogResult
        Return MessageBox.Show(mensaje, titulo, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
    End Function

    Public Function PreguntaSimple_Msgbox(mensaje As String, titulo As String) As DialogResult
        Return MessageBox.Show(mensaje, titulo, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End Function

    Public Sub Alerta_Msgbox(mensaje As String, titulo As String)
        MessageBox.Show(mensaje, titulo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub Info_Msgbox(mensaje As String, titulo As String)
        MessageBox.Show(mensaje, titulo, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Shows texto under titulo as a balloon over the form for the given seconds; icono is a
    ''' ToolTipIcon value (1 information, 2 warning, 3 error).
    ''' </summary>
    Public Sub Mensaje_Balloom(formulario As Form, texto As String, titulo As String, segundos As Integer, icono As Integer)
        Dim globo As New ToolTip With {.IsBalloon = True, .ToolTipTitle = titulo, .ToolTipIcon = CType(icono, ToolTipIcon)}
        globo.Show(texto, formulario, formulario.Width \ 2, formulario.Height \ 2, segundos * 1000)
    End Sub

    ''' <summary>The rows of sql, whose parameters @p0, @p1, … take valores in order.</summary>
    Public Function Tabla(sql As String, ParamArray valores() As Object) As DataTable
        Dim dt As New DataTable
        Using cn As New SqlClient.SqlConnection(StrCon)
            Using da As New SqlClient.SqlDataAdapter(sql, cn)
                For i As Integer = 0 To valores.Length - 1
                    da.SelectCommand.Parameters.AddWithValue("@p" & i, valores(i))
                Next
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>Shows the sales document of that type, group and number.</summary>
    Public Sub abrir(coddoc As String, grudoc As String, numinv As String)
        FrmMenu.AbriDocumento(coddoc, grudoc, numinv)
    End Sub

End Module
