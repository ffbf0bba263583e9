''' <summary>
''' Editor of one slaughter order (addFrigOrdenFaenamiento) through ClsDetalleMovAnimal: the animals
''' ticked in the grid go into the order with their internal code. Tag is the Dictionary(Of String,
''' String) that ayuOrdenFaena sets: "Edicion" "True" opens order "Id"; otherwise a new order takes
''' the next number and lists the free animals of the type chosen.
''' </summary>
Public Class FrmOrdenFaena
    Private datos As Dictionary(Of String, String)
    Private unDetalle As ClsDetalleMovAnimal
    Private nuevo As Boolean

    Private Sub FrmOrdenFaena_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            unDetalle = New ClsDetalleMovAnimal(StrCon)
            datos = Me.Tag
            nuevo = datos("Edicion") <> "True"
            LblTipoAnimal.Visible = nuevo
            CmbTipoAnimal.Visible = nuevo
            DtpFechaOrden.Enabled = nuevo
            If nuevo Then
                TxtNumeroOrden.Text = unDetalle.ObtenerCorrelativoOrden
            Else
                TxtNumeroOrden.Text = datos("Id")
                DtpFechaOrden.Value = Tabla("SELECT fechaOrden FROM addFrigOrdenFaenamiento WHERE numeroOrden = @p0", CInt(datos("Id"))).Rows(0)("fechaOrden")
            End If
            ' Setting the source selects the first type, which lists its animals.
            With CmbTipoAnimal
                .DisplayMember = "descripcion"
                .ValueMember = "tipoanimal"
                .DataSource = Tabla("SELECT tipoanimal, descripcion FROM addFrigTipoAnimal ORDER BY tipoanimal")
            End With
        Catch ex As Exception
            Log(DirDelLog, "Problemas al Cargar Orden de Faena " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The free animals of the type chosen or, for an order being edited, its animals and the free
    ''' ones of its type. Each row keeps in Tag whether the animal came in the order.
    ''' </summary>
    Private Sub CargaAnimales()
        DgvAnimales.Rows.Clear()
        For Each fila As DataRow In unDetalle.LeerDetalleFaenamiento(Val(CmbTipoAnimal.SelectedValue & ""), If(nuevo, 0, CInt(TxtNumeroOrden.Text))).Rows
            Dim i As Integer = DgvAnimales.Rows.Add(fila("check") = "True", fila("idcorrelativo"), fila("linea"), fila("rut"), fila("nomcte"), fila("codigointerno") & "")
            DgvAnimales.Rows(i).Tag = fila("check")
        Next
    End Sub

    Private Sub CmbTipoAnimal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbTipoAnimal.SelectedIndexChanged
        If unDetalle IsNot Nothing Then CargaAnimales()
    End Sub

    Private Sub BtnGrabar_Click(sender As Object, e As EventArgs) Handles BtnGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' Saves the order row, then puts each ticked animal in it with its internal code, and takes
    ''' each animal that came in the order and is now unticked back to order 0 with no code.
    ''' </summary>
    Private Sub Grabar()
        Try
            DgvAnimales.EndEdit()
            With unDetalle
                .NumeroOrden = CInt(TxtNumeroOrden.Text)
                .FechaOrden = DtpFechaOrden.Value.ToShortDateString
                .Loging = login_id
                .Fecing = Now.ToString
                .Logmod = login_id
                .Fecmod = Now.ToString
                If Not .GuardarOrdenFaena(nuevo) Then Exit Sub
                For Each fila As DataGridViewRow In DgvAnimales.Rows
                    Dim marcado As Boolean = CBool(fila.Cells(ColumnCheck.Index).Value)
                    If marcado Or fila.Tag = "True" Then
                        .ID = fila.Cells(ColumnCorrelativo.Index).Value
                        .Linea = fila.Cells(ColumnLinea.Index).Value
                        .NumeroFaena = If(marcado, .NumeroOrden, 0)
                        .CodigoInterno = If(marcado, fila.Cells(ColumnCodigoInterno.Index).Value & "", "")
                        If Not .ActualizarOrdenFaena Then Exit Sub
                    End If
                Next
            End With
            Info_Msgbox("Orden N° " & unDetalle.NumeroOrden & " Grabada Correctamente", "Información")
            Me.Close()
        Catch ex As Exception
            Log(DirDelLog, "Problemas al Grabar Orden de Faena " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error, "Error")
        End Try
    End Sub

End Class
