Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as a user would: starts it (or opens a window) and then plays the given steps
''' one at a time from a timer on the UI thread, answering every message box with the next planned
''' answer (OK when none is left) and noting its text, so no test waits on a modal dialog.
''' </summary>
Public Class Pantalla
    Public ReadOnly Mensajes As New List(Of String)
    Public ReadOnly Respuestas As New Queue(Of DialogResult)
    Private ReadOnly pasos As New Queue(Of Action)
    Private enPaso As Boolean
    Private errorPaso As Exception

    Public Function Paso(accion As Action) As Pantalla
        pasos.Enqueue(accion)
        Return Me
    End Function

    ' Mono's WinForms serves one UI thread, so every test's windows run on this same thread.
    Private Shared ReadOnly trabajos As New Concurrent.BlockingCollection(Of Action)
    Private Shared ReadOnly hiloUI As Thread = IniciarHilo()

    Private Shared Function IniciarHilo() As Thread
        Dim hilo As New Thread(Sub()
                                   For Each trabajo In trabajos.GetConsumingEnumerable()
                                       trabajo()
                                   Next
                               End Sub) With {.IsBackground = True}
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        Return hilo
    End Function

    ''' <summary>Runs inicio (which may block in Application.Run or ShowDialog) on the UI thread.</summary>
    Public Sub Ejecutar(inicio As Action)
        Dim listo As New ManualResetEventSlim
        trabajos.Add(Sub()
                         Correr(inicio)
                         listo.Set()
                     End Sub)
        If Not listo.Wait(120000) Then Throw New TimeoutException("La pantalla no terminó")
        If errorPaso IsNot Nothing Then Throw New Exception("Falló un paso", errorPaso)
    End Sub

    Private Sub Correr(inicio As Action)
        ' Mono does not fire a timer again while its Tick runs, so the boxes a step opens are
        ' answered by a timer of their own.
        Dim reloj As New Windows.Forms.Timer With {.Interval = 100}
        Dim relojCajas As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub() SiguientePaso()
        AddHandler relojCajas.Tick, Sub() Responder()
        reloj.Start()
        relojCajas.Start()
        Try
            inicio()
            While pasos.Count > 0 AndAlso errorPaso Is Nothing
                Application.DoEvents()
                Responder()
                SiguientePaso()
                Thread.Sleep(20)
            End While
        Catch ex As Exception
            errorPaso = ex
        End Try
        reloj.Stop()
        relojCajas.Stop()
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    Private Sub Responder()
        Dim caja = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None)
        If caja Is Nothing Then Return
        Dim texto = caja.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Mensajes.Add(CStr(texto?.GetValue(caja)))
        caja.DialogResult = If(Respuestas.Count > 0, Respuestas.Dequeue(), DialogResult.OK)
    End Sub

    Private Sub SiguientePaso()
        If Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible) Then Return
        If enPaso OrElse pasos.Count = 0 OrElse errorPaso IsNot Nothing Then Return
        enPaso = True
        Try
            pasos.Dequeue()()
        Catch ex As Exception
            errorPaso = ex
            pasos.Clear()
        End Try
        enPaso = False
    End Sub

    Public Shared Function Ventana(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) Not f.IsDisposed)
    End Function

    Public Shared Function Control(Of T As Windows.Forms.Control)(ventana As Form, nombre As String) As T
        Return CType(ventana.Controls.Find(nombre, True).First(), T)
    End Function

    ''' <summary>Clicks the main menu entry of the open FrmMenu with that text.</summary>
    Public Shared Sub Menu(texto As String)
        Dim entrada = Entradas(Ventana(Of Addon_Frigorifico.FrmMenu)().MainMenuStrip.Items).First(Function(i) i.Text = texto)
        entrada.PerformClick()
    End Sub

    Public Shared Function Entradas(items As ToolStripItemCollection) As List(Of ToolStripItem)
        Dim lista As New List(Of ToolStripItem)
        For Each item As ToolStripItem In items
            lista.Add(item)
            If TypeOf item Is ToolStripMenuItem Then lista.AddRange(Entradas(CType(item, ToolStripMenuItem).DropDownItems))
        Next
        Return lista
    End Function
End Class
