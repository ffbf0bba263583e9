Imports System.Data.SqlClient
Imports DevComponents.DotNetBar

''' <summary>
''' Editor of one animal movement: the addFrigMovAnimalEnc header read and saved through
''' ClsEncabezado, its animal lines (addFrigMovAnimalDetalle) and its condemnation counts
''' (addFrigDeco). Tag is the Dictionary(Of String, String) the lookups set: "Nuevo" "True" starts a
''' new movement, "Edicion" "True" loads the movement numbered "Id".
''' </summary>
Public Class FrmMovimiento
    ''' <summary>
    ''' Read at Load from Tag and rebuilt by Grabar after a new movement's first save; the values
    ''' are strings, so a Boolean True put into it becomes "True", which is what the Edicion check
    ''' compares.
    ''' </summary>
    Private datos As Dictionary(Of String, String)
    Private unEncabezado As ClsEncabezado
    ''' <summary>
    ''' Reads the animal lines through LeerDetalle only; GrabarLineas writes them with its own SQL.
    ''' </summary>
    Private unDetalle As ClsDetalleMovAnimal
    ''' <summary>
    ''' True until the first successful Grabar; while True, Grabar asks FrmNumeroDoctoInv for the
    ''' number instead of reusing the one shown.
    ''' </summary>
    Private nuevo As Boolean
    ''' <summary>
    ''' True while Load fills the controls; Load clears it in Finally, so it is reset even when
    ''' loading fails.
    ''' </summary>
    Private cargando As Boolean
    ''' <summary>
    ''' ODEPA reference price per animal type and category, read by FrmGeneracionFactura.
    ''' </summary>
    Public tablaodepa As New DataTable
    ''' <summary>
    ''' Set only by BtnFacturar_Click and used again by ActualizaDocumentos, so the invoice must be
    ''' opened from this form before it calls back.
    ''' </summary>
    Private factura As FrmGeneracionFactura

    Public Sub New()
        InitializeComponent()
        ' FrmPrediosFerias shares these suggestions through the default instance, so they are
        ' filled here and not on Load.
        Try
            ' The filter leaves out empty city names, so they are never offered as suggestions.
            For Each fila As DataRow In Tabla("SELECT DISTINCT ciudad FROM addFrigPrediosFerias WHERE ciudad <> ''").Rows
                TxtCiudad.AutoCompleteCustomSource.Add(fila("ciudad"))
            Next
        Catch ex As Exception
            Log(DirDelLog, "Problemas al Cargar Ciudades " & ex.Message, ex.StackTrace, False, MessageBoxIcon.Error, "Error")
        End Try
    End Sub

    Private Sub FrmMovimiento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            cargando = True
            ' Both helpers are created on Load, so Mostrar and Grabar work only after the form has
            ' loaded.
            unEncabezado = New ClsEncabezado(StrCon)
            unDetalle = New ClsDetalleMovAnimal(StrCon)
            ' Loaded once per open form; the prices are not read again while the form stays open.
            tablaodepa = Tabla("SELECT tipoanimal, categoria, precio FROM addFrigOdepa")
            With CmbRegion
                .DisplayMember = "descripcion"
                .ValueMember = "idRegion"
                .DataSource = Tabla("SELECT idRegion, descripcion FROM priRegion ORDER BY idRegion")
            End With
            ' One row whose columns are the organ counters of addFrigDeco.
            For Each col As DataColumn In Tabla("SELECT * FROM addFrigDeco WHERE 1=0").Columns
                ' The key and audit columns are skipped because GrabarDecomisos writes
                ' idcorrelativo and the login and date columns itself.
                Select Case col.ColumnName.ToLower
                    Case "idcorrelativo", "loging", "fecing", "logmod", "fecmod"
                    Case Else
                        ' Each column's Name is the database column name, which Mostrar uses to
                        ' index the addFrigDeco row and GrabarDecomisos uses to build its SQL.
                        DgvDeco.Columns.Add(col.ColumnName, col.ColumnName.ToUpper)
                End Select
            Next
            ' DgvDeco always holds exactly one row, and its counters start at 0, so a movement
            ' without an addFrigDeco row is saved with zeros.
            DgvDeco.Rows.Add()
            For Each celda As DataGridViewCell In DgvDeco.Rows(0).Cells
                celda.Value = 0
            Next
            ' A form opened without a Tag behaves as a new movement, and it gets a Tag in the same
            ' shape the lookups use.
            datos = Me.Tag
            If datos Is Nothing Then
                datos = New Dictionary(Of String, String)
                datos("Nuevo") = True
                datos("Id") = ""
                Me.Tag = datos
            End If
            ' Only an Edicion value of exactly "True" loads an existing movement; a missing key or
            ' any other value starts a new one.
            nuevo = datos.ContainsKey("Edicion") = False OrElse datos("Edicion") <> "True"
            If nuevo Then
                ' The number is only a suggestion for display, because Grabar takes the real
                ' number from FrmNumeroDoctoInv.
                TxtCorrelativo.Text = unEncabezado.UltimoDocto + 1
                CmbDestino.SelectedIndex = 0
                ComboBoxtIPOoRIGEN.SelectedIndex = 0
                CmbTipoReferencia.SelectedIndex = 0
            Else
                ' If Id is not a number, the conversion fails and the Catch logs the error.
                Mostrar(datos("Id"))
            End If
        Catch ex As Exception
            Log(DirDelLog, "Problemas al Cargar Movimiento " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error, "Error")
        Finally
            cargando = False
        End Try
    End Sub

    ''' <summary>
    ''' Opens the invoice of this movement's lines not yet invoiced, for its customer.
    ''' </summary>
    Private Sub BtnFacturar_Click(sender As Object, e As EventArgs) Handles BtnFacturar.Click
        ' codigocte is the shared variable the invoice reads for the customer, as
        ' FrmGeneracionMasiva also sets it.
        codigocte = TxtRut.Text
        factura = New FrmGeneracionFactura
        factura.Owner = Me
        ' Tag {"0"} marks an invoice opened from a single movement, while FrmGeneracionMasiva
        ' passes {"1"}.
        factura.Tag = New String() {"0"}
        ' Val turns a non-numeric number into 0, so an unsaved or blank movement is passed as
        ' movement 0.
        factura.CargaMovimientos({CLng(Val(TxtCorrelativo.Text))})
        factura.Show()
    End Sub

    ''' <summary>
    ''' Called by the invoice once saved as document codsii N° numinv: marks the invoiced lines and
    ''' the movement's state.
    ''' </summary>
    Public Sub ActualizaDocumentos(codsii As String, numinv As String)
        ' The invoice owns the marking of its lines; this form reloads nothing afterwards, so the
        ' grid keeps showing what it had before.
        factura.MarcaMovimientos(codsii, numinv)
    End Sub

    ''' <summary>
    ''' Loads the header, the lines and the condemnation counts of movement correlativo.
    ''' </summary>
    Private Sub Mostrar(correlativo As String)
        ' The header is read by correlativo. When it is missing, the form keeps its defaults and
        ' no lines are loaded.
        unEncabezado.correlativo = correlativo
        If Not unEncabezado.Leer Then
            Alerta_Msgbox("No existe el Movimiento N° " & correlativo, "Alerta")
            Exit Sub
        End If
        With unEncabezado
            TxtCorrelativo.Text = .correlativo
            If IsDate(.fecdoc) Then DtpFechaIngreso.Value = CDate(.fecdoc)
            ' Stored values are the combo index plus one (Grabar writes SelectedIndex + 1). For
            ' example, destino "2" selects index 1, and a blank or 0 is clamped to index 0.
            CmbDestino.SelectedIndex = Math.Max(0, Val(.destino) - 1)
            TxtRut.Text = .rutcte
            BuscaCliente()
            ' Changing the index fires SelectedIndexChanged, but only when the index actually
            ' changes, so CargaOrigenes is called again explicitly.
            ComboBoxtIPOoRIGEN.SelectedIndex = Math.Max(0, Val(.tipoorigen) - 1)
            ' The origin list depends on the origin type, so it must be loaded before the stored
            ' origin is selected.
            CargaOrigenes()
            CmbOrigenPredioFeria.SelectedValue = CInt(Val(.origen))
            ' The region is looked up from the comuna. Selecting it fires CargaComunas, which
            ' fills CmbComcte before its value is set. If the comuna is not found, the comuna list
            ' stays on the current region.
            Dim region As DataTable = Tabla("SELECT idRegion FROM priComuna WHERE idComuna=@p0", CLng(Val(.comuna)))
            If region.Rows.Count > 0 Then CmbRegion.SelectedValue = region.Rows(0)("idRegion")
            CmbComcte.SelectedValue = CInt(Val(.comuna))
            TxtCiudad.Text = .ciudad
            TxtRecepcion.Text = .irecepcion
            CmbTipoReferencia.SelectedIndex = Math.Max(0, Val(.tiporeferencia) - 1)
            TxtGuiaFactura.Text = .guiafactura
            LibreTransito.Text = .guialibretrans
            TxtMarca.Text = .MarcaCliente
            TxtCorral.Text = .Corral
            TxtObservaciones.Text = .glosa
            TxtParteEntrada.Text = .parteentrada & ""
        End With
        unDetalle.ID = correlativo
        DgvProceso.Rows.Clear()
        ' The lines are sorted by linea with an empty filter, so the grid order matches the
        ' numbering that GrabarLineas rewrites.
        For Each dr As DataRow In unDetalle.LeerDetalle.Select("", "linea")
            ' Rows.Add() returns the new index, which is used to get that row.
            Dim fila As DataGridViewRow = DgvProceso.Rows(DgvProceso.Rows.Add())
            fila.Cells(ColumnLinea.Index).Value = dr("linea")
            fila.Cells(ColumnTipoAnimal.Index).Value = dr("tipoanimal")
            fila.Cells(ColumnCodigoProceso.Index).Value = dr("codigoinicial")
            fila.Cells(ColumnKgsInicial.Index).Value = dr("kgsinicial")
            fila.Cells(ColumnPrecioInicial.Index).Value = dr("precioinicial")
            fila.Cells(ColumnTotalInicial.Index).Value = dr("totalinicial")
            fila.Cells(ColumnCodigoInternoProceso.Index).Value = dr("codigointerno")
            fila.Cells(ColumnKgsIzquierdo.Index).Value = dr("kgsizquierdo")
            fila.Cells(ColumnKgsDerecho.Index).Value = dr("kgsderecho")
            fila.Cells(ColumnKgsTotal.Index).Value = dr("kgstotal")
            fila.Cells(ColumnCategoria.Index).Value = dr("categoria")
            fila.Cells(ColumnClase.Index).Value = dr("clase")
            fila.Cells(ColumnCertificacion.Index).Value = dr("certificacion")
            fila.Cells(ColumnSaneamiento.Index).Value = dr("saneamiento")
            fila.Cells(ColumnDecomiso.Index).Value = dr("decomiso")
            fila.Cells(ColumnObsIngreso.Index).Value = dr("obsingreso")
            fila.Cells(ColumnObsProceso.Index).Value = dr("obsproceso")
            ' A null slaughter date leaves the cell empty, and GrabarLineas saves an empty cell
            ' back as NULL.
            If Not IsDBNull(dr("fechafaena")) Then fila.Cells(ColumnFechaFaena.Index).Value = CDate(dr("fechafaena")).ToShortDateString
        Next
        Dim deco As DataTable = Tabla("SELECT * FROM addFrigDeco WHERE idcorrelativo=@p0", CLng(correlativo))
        If deco.Rows.Count > 0 Then
            For Each col As DataGridViewColumn In DgvDeco.Columns
                ' Null counters keep the 0 set on Load.
                If Not IsDBNull(deco.Rows(0)(col.Name)) Then DgvDeco.Rows(0).Cells(col.Index).Value = deco.Rows(0)(col.Name)
            Next
        End If
    End Sub

    Private Sub BuscaCliente()
        TxtNombre.Text = ""
        ' A non-numeric RUT only clears the name; the lookup needs a number.
        If Not IsNumeric(TxtRut.Text) Then Exit Sub
        Dim cliente As DataTable = Tabla("SELECT digcte, nomcte FROM conCtacte WHERE rutcte=@p0", CLng(TxtRut.Text))
        If cliente.Rows.Count > 0 Then TxtNombre.Text = cliente.Rows(0)("nomcte") & ""
    End Sub

    Private Sub CargaOrigenes()
        With CmbOrigenPredioFeria
            .DisplayMember = "descripcion"
            .ValueMember = "codigo"
            ' The type parameter is the combo index plus one, the same mapping Grabar uses for
            ' tipoorigen.
            .DataSource = Tabla("SELECT codigo, descripcion FROM addFrigPrediosFerias WHERE tipo=@p0 ORDER BY descripcion", ComboBoxtIPOoRIGEN.SelectedIndex + 1)
        End With
    End Sub

    Private Sub CargaComunas()
        With CmbComcte
            .DisplayMember = "nomcomuna"
            .ValueMember = "idComuna"
            ' A region with no selection becomes 0 through Val and yields an empty comuna list.
            .DataSource = Tabla("SELECT idComuna, descripcion AS nomcomuna FROM priComuna WHERE idRegion=@p0 ORDER BY descripcion", CLng(Val(CmbRegion.SelectedValue & "")))
        End With
    End Sub

    Private Sub ComboBoxtIPOoRIGEN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxtIPOoRIGEN.SelectedIndexChanged
        CargaOrigenes()
    End Sub

    Private Sub CmbRegion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbRegion.SelectedIndexChanged
        CargaComunas()
    End Sub

    Private Sub TxtRut_Validated(sender As Object, e As EventArgs) Handles TxtRut.Validated
        BuscaCliente()
    End Sub

    Private Sub BtnGrabar_Click(sender As Object, e As EventArgs) Handles BtnGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' Saves the header with ClsEncabezado.Grabar, then the lines and the condemnation row. A new
    ''' movement is first numbered with FrmNumeroDoctoInv; closing it without a number saves nothing.
    ''' </summary>
    Public Function Grabar() As Boolean
        Try
            If nuevo Then
                Using numero As New FrmNumeroDoctoInv
                    numero.ShowDialog(Me)
                End Using
                ' numerodoc is the shared value FrmNumeroDoctoInv leaves behind; 0 means no number
                ' was given, and nothing is written.
                If numerodoc = 0 Then Return False
                unEncabezado.correlativo = numerodoc
            End If
            With unEncabezado
                .fecdoc = DtpFechaIngreso.Value.ToShortDateString
                .destino = CmbDestino.SelectedIndex + 1
                .rutcte = Val(TxtRut.Text)
                ' codsuc and codcon are not edited on this form; they keep whatever Leer loaded,
                ' converted to numbers.
                .codsuc = Val(.codsuc)
                .codcon = Val(.codcon)
                .tipoorigen = ComboBoxtIPOoRIGEN.SelectedIndex + 1
                .origen = Val(CmbOrigenPredioFeria.SelectedValue & "")
                .comuna = Val(CmbComcte.SelectedValue & "")
                .ciudad = TxtCiudad.Text
                .irecepcion = TxtRecepcion.Text
                .tiporeferencia = CmbTipoReferencia.SelectedIndex + 1
                .guiafactura = TxtGuiaFactura.Text
                .guialibretrans = LibreTransito.Text
                .MarcaCliente = TxtMarca.Text
                .Corral = TxtCorral.Text
                .glosa = TxtObservaciones.Text
                ' When the header is not saved, the lines and counters are not written either.
                If Not .Grabar Then Return False
            End With
            ' The lines and the condemnation row share one open connection, in that order.
            Using cn As New SqlConnection(StrCon)
                cn.Open()
                GrabarLineas(cn)
                GrabarDecomisos(cn)
            End Using
            If nuevo Then
                nuevo = False
                TxtCorrelativo.Text = unEncabezado.correlativo
                ' From now on the form is in edition mode, so a second Grabar updates this
                ' movement instead of asking for a new number.
                datos = New Dictionary(Of String, String)
                datos("Nuevo") = False
                datos("Edicion") = True
                datos("Id") = unEncabezado.correlativo
                datos("Descripcion") = ""
                Me.Tag = datos
            End If
            Info_Msgbox("Movimiento N° " & unEncabezado.correlativo & " Grabado Correctamente", "Información")
            Return True
        Catch ex As Exception
            Log(DirDelLog, "Problemas al Grabar Movimiento " & ex.Message, ex.StackTrace, True, MessageBoxIcon.Error, "Error")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each grid row is line row.Index + 1: inserted or updated in place, so the document, order
    ''' and weighing columns the grid does not show are kept; lines past the last row are deleted.
    ''' </summary>
    Private Sub GrabarLineas(cn As SqlConnection)
        ' One command is reused for every line, which is why its parameters are cleared on each
        ' pass.
        Dim cmd As SqlCommand = cn.CreateCommand
        Dim linea As Integer = 0
        Dim ssql As String
        For Each fila As DataGridViewRow In DgvProceso.Rows
            ' The new-row placeholder is not a line.
            If fila.IsNewRow Then Continue For
            linea += 1
            fila.Cells(ColumnLinea.Index).Value = linea
            ssql = " IF NOT EXISTS (SELECT linea FROM addFrigMovAnimalDetalle WHERE idcorrelativo=@id AND linea=@linea)"
            ssql += " BEGIN"
            ssql += " INSERT INTO addFrigMovAnimalDetalle (idcorrelativo, linea, tipoanimal, codigoinicial, kgsinicial, precioinicial, totalinicial, codigointerno,"
            ssql += " kgsizquierdo, kgsderecho, kgstotal, categoria, clase, certificacion, saneamiento, decomiso, obsingreso, obsproceso, fechafaena, numeroFaena, loging, fecing, logmod)"
            ssql += " VALUES (@id, @linea, @tipoanimal, @codigoinicial, @kgsinicial, @precioinicial, @totalinicial, @codigointerno,"
            ssql += " @kgsizquierdo, @kgsderecho, @kgstotal, @categoria, @clase, @certificacion, @saneamiento, @decomiso, @obsingreso, @obsproceso, @fechafaena, 0, @login, GETDATE(), @login)"
            ssql += " END"
            ssql += " ELSE"
            ssql += " BEGIN"
            ' The UPDATE leaves numeroFaena, loging and fecing untouched, while the INSERT starts
            ' numeroFaena at 0.
            ssql += " UPDATE addFrigMovAnimalDetalle SET tipoanimal=@tipoanimal, codigoinicial=@codigoinicial, kgsinicial=@kgsinicial, precioinicial=@precioinicial,"
            ssql += " totalinicial=@totalinicial, codigointerno=@codigointerno, kgsizquierdo=@kgsizquierdo, kgsderecho=@kgsderecho, kgstotal=@kgstotal,"
            ssql += " categoria=@categoria, clase=@clase, certificacion=@certificacion, saneamiento=@saneamiento, decomiso=@decomiso, obsingreso=@obsingreso,"
            ssql += " obsproceso=@obsproceso, fechafaena=@fechafaena, logmod=@login, fecmod=GETDATE()"
            ssql += " WHERE idcorrelativo=@id AND linea=@linea"
            ssql += " END"
            cmd.CommandText = ssql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@id", CLng(unEncabezado.correlativo))
            cmd.Parameters.AddWithValue("@linea", linea)
            cmd.Parameters.AddWithValue("@tipoanimal", Numero(fila.Cells(ColumnTipoAnimal.Index).Value))
            cmd.Parameters.AddWithValue("@codigoinicial", fila.Cells(ColumnCodigoProceso.Index).Value & "")
            cmd.Parameters.AddWithValue("@kgsinicial", Numero(fila.Cells(ColumnKgsInicial.Index).Value))
            cmd.Parameters.AddWithValue("@precioinicial", Numero(fila.Cells(ColumnPrecioInicial.Index).Value))
            cmd.Parameters.AddWithValue("@totalinicial", Numero(fila.Cells(ColumnTotalInicial.Index).Value))
            cmd.Parameters.AddWithValue("@codigointerno", fila.Cells(ColumnCodigoInternoProceso.Index).Value & "")
            cmd.Parameters.AddWithValue("@kgsizquierdo", Numero(fila.Cells(ColumnKgsIzquierdo.Index).Value))
            cmd.Parameters.AddWithValue("@kgsderecho", Numero(fila.Cells(ColumnKgsDerecho.Index).Value))
            cmd.Parameters.AddWithValue("@kgstotal", Numero(fila.Cells(ColumnKgsTotal.Index).Value))
            cmd.Parameters.AddWithValue("@categoria", Numero(fila.Cells(ColumnCategoria.Index).Value))
            cmd.Parameters.AddWithValue("@clase", Numero(fila.Cells(ColumnClase.Index).Value))
            cmd.Parameters.AddWithValue("@certificacion", fila.Cells(ColumnCertificacion.Index).Value & "")
            cmd.Parameters.AddWithValue("@saneamiento", Numero(fila.Cells(ColumnSaneamiento.Index).Value))
            cmd.Parameters.AddWithValue("@decomiso", Numero(fila.Cells(ColumnDecomiso.Index).Value))
            cmd.Parameters.AddWithValue("@obsingreso", fila.Cells(ColumnObsIngreso.Index).Value & "")
            cmd.Parameters.AddWithValue("@obsproceso", fila.Cells(ColumnObsProceso.Index).Value & "")
            Dim fecha As Object = fila.Cells(ColumnFechaFaena.Index).Value
            ' A cell that is not a date is sent as NULL rather than failing the conversion.
            cmd.Parameters.AddWithValue("@fechafaena", If(IsDate(fecha), CDate(fecha), CObj(DBNull.Value)))
            cmd.Parameters.AddWithValue("@login", login_id & "")
            cmd.ExecuteNonQuery()
        Next
        ' This removes the stored lines past the last grid row. With an empty grid, linea is 0 and
        ' every line of the movement is deleted.
        cmd.CommandText = "DELETE FROM addFrigMovAnimalDetalle WHERE idcorrelativo=@id AND linea > @linea"
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@id", CLng(unEncabezado.correlativo))
        cmd.Parameters.AddWithValue("@linea", linea)
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' The condemnation row of this movement, one counter per DgvDeco column.
    ''' </summary>
    Private Sub GrabarDecomisos(cn As SqlConnection)
        Dim cmd As SqlCommand = cn.CreateCommand
        Dim columnas As String = "", valores As String = "", cambios As String = ""
        For Each col As DataGridViewColumn In DgvDeco.Columns
            ' Each fragment starts with ", " so it can follow idcorrelativo in the column list and
            ' logmod in the SET list. With columns A and B at indexes 0 and 1, the lists are ",
            ' [A], [B]", ", @p0, @p1" and ", [A]=@p0, [B]=@p1".
            columnas += ", [" & col.Name & "]"
            valores += ", @p" & col.Index
            cambios += ", [" & col.Name & "]=@p" & col.Index
            ' The counters are converted from Decimal with CLng, which rounds to the nearest whole
            ' number and sends ties to even, so 2.5 is stored as 2.
            cmd.Parameters.AddWithValue("@p" & col.Index, CLng(Numero(DgvDeco.Rows(0).Cells(col.Index).Value)))
        Next
        cmd.Parameters.AddWithValue("@id", CLng(unEncabezado.correlativo))
        cmd.Parameters.AddWithValue("@login", login_id & "")
        cmd.CommandText = " IF NOT EXISTS (SELECT idcorrelativo FROM addFrigDeco WHERE idcorrelativo=@id)" &
            " BEGIN INSERT INTO addFrigDeco (idcorrelativo" & columnas & ", loging, fecing, logmod) VALUES (@id" & valores & ", @login, GETDATE(), @login) END" &
            " ELSE BEGIN UPDATE addFrigDeco SET logmod=@login, fecmod=GETDATE()" & cambios & " WHERE idcorrelativo=@id END"
        cmd.ExecuteNonQuery()
    End Sub

    Private Function Numero(valor As Object) As Decimal
        ' Empty, Nothing, DBNull and text all count as 0, so blank cells are saved as zero.
        If IsNumeric(valor) Then Return CDec(valor)
        Return 0
    End Function

    ''' <summary>
    ''' Opens the warehouse entry part of this movement: one row per animal with the article of its
    ''' animal type (addFrigTipoAnimal, as the invoice takes it), quantity 1 and its entry total.
    ''' </summary>
    Private Sub BtnParteEntrada_Click(sender As Object, e As EventArgs) Handles BtnParteEntrada.Click
        Dim parte As New GeneracionParteEntrada
        parte.Owner = Me
        parte.rutcte = Val(TxtRut.Text)
        With parte.ColumnTipoOrigen
            .DataSource = Tabla("SELECT tipoanimal, descripcion FROM addFrigTipoAnimal ORDER BY tipoanimal")
            .DisplayMember = "descripcion"
            .ValueMember = "tipoanimal"
        End With
        ' The LEFT JOINs keep lines whose animal type has no article, and those lines get an empty
        ' code and name.
        For Each dr As DataRow In Tabla("SELECT D.linea, D.tipoanimal, D.categoria, T.codbus, A.nomart, D.totalinicial FROM addFrigMovAnimalDetalle D" &
                " LEFT JOIN addFrigTipoAnimal T ON T.tipoanimal = D.tipoanimal LEFT JOIN InvArticulos A ON A.codbus = T.codbus" &
                " WHERE D.idcorrelativo = @p0 ORDER BY D.linea", CLng(Val(TxtCorrelativo.Text))).Rows
            Dim categoria As Integer = Val(dr("categoria") & "")
            ' Each category is added to the combo column's items so the row's value is one the
            ' column lists.
            If Not parte.ColumnCategoria.Items.Contains(categoria) Then parte.ColumnCategoria.Items.Add(categoria)
            ' Each animal is one row with quantity 1, and its value is the line's entry total,
            ' which is 0 when that total is not numeric.
            parte.DgvDetalle.Rows.Add(dr("linea"), CInt(Val(dr("tipoanimal") & "")), categoria, dr("codbus") & "", dr("nomart") & "", 1, Numero(dr("totalinicial")))
        Next
        parte.Show()
    End Sub

    ''' <summary>
    ''' Called by GeneracionParteEntrada once its document is saved: stores its number on the movement.
    ''' </summary>
    Public Sub GrabarParteEntrada(folio As String)
        ' The folio must be numeric, otherwise CLng throws; the text box is updated only after the
        ' header call returns.
        unEncabezado.GrabarParteEntrada(CLng(folio))
        TxtParteEntrada.Text = folio
    End Sub
End Class
