Imports System.Data.SqlClient
Imports System.Data

Public Class FrmRevalorizaEntradas
    Dim oConexion As New ClsConexion
    Dim Calculo As ClsDetalle


    Private Sub FrmRevalorizaEntradas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        oConexion.BDD_("Peldarex_" & empresa_id)
        Calculo = New ClsDetalle(StrCon)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Calcula_Costo()
    End Sub

    Private Sub Calcula_Costo()

        oConexion.BDD_("Peldarex_" & empresa_id)

        Dim Cons As New SqlConnection(StrCon)

        Try
            Cons.Open()

            oConexion.BDD_("Peldarex_" & empresa_id)
            Cons.Close()
            Cons = New SqlConnection(StrCon)
            Cons.Open()

            '+++Procedimiento que obtiene los pesajes de partes de entrada y 
            '+++agrupa en una sola fila por liberación y recepción

            Dim sql As String

            sql = "exec DalraLio..sp_revaloriza_entradas "

            Dim adaptador As New SqlDataAdapter(sql, Cons)

            ' 36000 seconds is ten hours.
            adaptador.SelectCommand.CommandTimeout = 36000

            Dim ds As New DataSet

            adaptador.Fill(ds)
            Cons.Close()

            ProgressBar1.Value = 0
            ProgressBar1.Maximum = ds.Tables(0).Rows.Count

            '+++Calcula
            Dim fallas As Integer = 0
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ProgressBar1.Value = i
                Dim can_liberada As Double = ds.Tables(0).Rows(i).Item("cantidad_adi")
                Dim costo As Double = ds.Tables(0).Rows(i).Item("costo_kg")
                Dim can_salida As Double = ds.Tables(0).Rows(i).Item("cantidad_kilos")
                ' A cost of exactly 1 is kept as is; otherwise the cost is spread over the
                ' released quantity, e.g. 2.5 × 100 / 50 = 5. A released quantity of zero cannot
                ' be spread, so that entry line keeps its price.
                Dim precio_unitario As Double = IIf(costo = 1, 1, (costo * can_salida) / can_liberada)


                If ds.Tables(0).Rows(i).Item("nota_venta") = 8034 Then
                    Dim numdoc As Integer = ds.Tables(0).Rows(i).Item("numdoc")
                End If

                Calculo.numinv = ds.Tables(0).Rows(i).Item("entrada")  'Numero de Unico del Movimiento de Stock Cabecera
                Calculo.numlin = ds.Tables(0).Rows(i).Item("numlin")  'Numerador del Detalle de Entrada
                ' ToString follows the current culture, so the comma is swapped to keep a period
                ' as decimal separator.
                Calculo.preuni = precio_unitario.ToString.Replace(",", ".")  'Nuevo Precio Unitario
                If (costo = 1 OrElse can_liberada <> 0) AndAlso Not Calculo.ActualizaEntrada Then
                    fallas += 1
                End If

                ' The same Calculo fields are overwritten here, so the entry update must run
                ' before this line.
                Calculo.numinv = ds.Tables(0).Rows(i).Item("numdoc")  'Numero Unico de la Recepcion de animales
                Calculo.numlin = ds.Tables(0).Rows(i).Item("numlin")
                Calculo.preuni = costo.ToString.Replace(",", ".")  'Nuevo Precio Unitario
                If Not Calculo.ActualizaLiberaciones Then
                    fallas += 1
                End If


            Next

            If Not Calculo.ActualizaEncabezados Then
                fallas += 1
            End If


            Cons.Close()
            MsgBox(IIf(fallas = 0, "Actualización Finalizada", "Actualización Finalizada con " & fallas & " errores"), MsgBoxStyle.Exclamation, "Atención")
            ProgressBar1.Value = 0
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cons.Close()
        End Try
    End Sub
End Class
