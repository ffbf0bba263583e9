' Holds the working state of an invoice-generation ribbon form in fields that the form's methods
' share, including tables, string buffers, a dictionary and a fixed array. It also builds the form
' and releases its components on disposal.
Imports Frigorifico
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports Stimulsoft.Report
Imports CifraSol.FuncionesComunes.SAP
Imports CifraSol.FuncionesComunes

Partial Public Class FrmGeneracionFactura
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    'Requerido por el Diseñador de Windows Forms

    Dim saltar As Boolean = False
    ''' <summary>
    ''' Both tables start with no columns or rows.
    ''' </summary>
    Dim dtlineas As New DataTable
    Dim dtdetalle As New DataTable
    ''' <summary>
    ''' String fields start as empty strings rather than Nothing.
    ''' </summary>
    Dim numinv As String = ""
    Dim coddoc As String = ""
    Dim numlin As String = ""
    Dim codfam As String = ""
    Dim codsub As String = ""
    Dim codart As String = ""
    Dim nomart As String = ""
    Dim codbus As String = ""
    Dim coduni As String = ""
    Dim cantidad As String = ""
    Dim salcan As String = ""
    Dim saltot As String = ""
    Dim unialt As String = ""
    Dim canalt As String = ""
    Dim preuni As String = ""
    Dim pretot As String = ""
    Dim preuniadi As String = ""
    Dim pretotadi As String = ""
    Dim boddes As String = ""
    Dim glolin As String = ""
    Dim codbod As String = ""
    Dim costo As String = ""
    Dim docref As String = ""
    Dim fecent As String = ""
    Dim fecdoc As String = ""
    Dim porcedescuento As String = ""
    Dim descuento As String = ""
    Dim numlinorden As String = ""
    Dim Operatoria As String = ""
    Dim Grudoc As String = ""
    Dim tipo_anu As String = ""
    Public Guias_Dic As New Dictionary(Of String, String)
    ''' <summary>
    ''' VB array bounds are inclusive upper limits, so this holds 51 × 51 × 11 = 28,611 elements,
    ''' indexed 0–50, 0–50 and 0–10.
    ''' </summary>
    Public MyArray(50, 50, 10) As String
    Private Table_guias As New DataTable("Guias")
    Private TotalCheckedCheckBoxes As Integer = 0
    Private TotalCheckBoxes As Integer = 0
    Dim dtlineas_NP As New DataTable
    Dim dtdetalle_NP As New DataTable
    Dim referencias As New DataTable
    Dim lineas_detalle As Integer = 0
    Dim Imp_adicionales As New DataTable
    Dim MySource As New AutoCompleteStringCollection()
    Dim gridok As Boolean = False
    ''' <summary>
    ''' Has 11 elements, indices 0 through 10.
    ''' </summary>
    Dim datos(10) As String
    Dim tablaodepa As New DataTable
    Dim masivo As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run before any control on the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base Dispose runs even if disposing components throws.
        Try
            ' Managed components are released only on an explicit Dispose call, not during
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
