Imports System.Data.SqlClient

''' <summary>
''' The header of one sales document in venEncabezado (the row ClsEncDoc and
''' ventas..sp_Encabezado_Sel read), keyed by grudoc, coddoc and numinv. Amounts and codes come as
''' the text of the screen's boxes: numbers with a dot decimal, dates in the es-CL culture.
''' </summary>
Public Class ClsEncabezadoVen

    Private _strCon As String

    Sub New(strCon As String)
        _strCon = strCon
    End Sub

    Property grudoc As String
    Property coddoc As String
    Property numinv As String
    Property codsii As String
    Property fecdoc As String
    Property fecven As String
    Property rutcte As String
    Property codbod As String
    Property codloc As String
    Property codlis As String
    Property codven As String
    Property codcen As String
    Property codmon As String
    Property monpar As String
    Property codpag As String
    Property plapag As String
    Property pattra As String
    Property ruttra As String
    Property digtra As String
    Property codcon As String
    Property codsuc As String
    Property regdes As String
    Property dirdes As String
    Property comdes As String
    Property ciudes As String
    Property motivo As String
    Property coment As String
    Property estado As String
    Property codana As String
    Property glosa As String
    Property flgimp As String
    Property subtotal As String
    Property exento As String
    Property recargos As String
    Property descuentos As String
    Property neto As String
    Property poriva As String
    Property iva As String
    Property total As String
    Property totimpadi As String
    Property tipref1 As String
    Property docref1 As String
    Property fecref1 As String
    Property tipref2 As String
    Property docref2 As String
    Property fecref2 As String
    Property tipref3 As String
    Property docref3 As String
    Property fecref3 As String
    Property tipref4 As String
    Property docref4 As String
    Property fecref4 As String
    Property tipref5 As String
    Property docref5 As String
    Property fecref5 As String
    ''' <summary>Stock operation of the lines ("=", "+" or other), as ClsDetalleVen takes it.</summary>
    Property Operatoria As String
    Property utm As String
    Property IndicadorServicio As String
    Property FormaPagoExportacion As String
    Property IdentificadorExportacion As String
    ''' <summary>True when the document comes from a dispatch guide whose stock already moved.</summary>
    Property desde_guia As Boolean
    ''' <summary>True after a Grabar of a new header that failed because the number is taken.</summary>
    Property pkregistro As Boolean

    Private Function Numero(valor As String) As Object
        Return CDec(Val((valor & "").Replace(",", ".")))
    End Function

    Private Function Fecha(valor As String) As Object
        If IsDate(valor) Then Return CDate(valor)
        Return DBNull.Value
    End Function

    ''' <summary>
    ''' True when the header grudoc, coddoc, numinv exists; codbod and rutcte then hold its values.
    ''' </summary>
    Function Leer() As Boolean
        Dim lee As Boolean = False
        Try
            Using cn As New SqlConnection(_strCon)
                Using cmd As New SqlCommand("SELECT codbod, rutcte FROM venEncabezado WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv", cn)
                    cmd.Parameters.AddWithValue("@grudoc", Numero(_grudoc))
                    cmd.Parameters.AddWithValue("@coddoc", Numero(_coddoc))
                    cmd.Parameters.AddWithValue("@numinv", Numero(_numinv))
                    cn.Open()
                    Using dr As SqlDataReader = cmd.ExecuteReader
                        If dr.Read Then
                            _codbod = dr("codbod") & ""
                            _rutcte = dr("rutcte") & ""
                            lee = True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", "Error al Leer Documento " & ex.Message), ex.StackTrace, False, MessageBoxIcon.Error, "Error")
        End Try
        Return lee
    End Function

    ''' <summary>
    ''' Inserts the header when nuevo, otherwise updates it. bodori is the warehouse the document
    ''' had when read (the stock procedures take it; the header keeps codbod). A new header whose
    ''' number is taken sets pkregistro and returns False; mostrar shows that error too.
    ''' </summary>
    Function Grabar(bodori As Integer, nuevo As Boolean, mostrar As Boolean) As Boolean
        _pkregistro = False
        Dim v As New Dictionary(Of String, Object)
        v("grudoc") = Numero(_grudoc) : v("coddoc") = Numero(_coddoc) : v("numinv") = Numero(_numinv)
        v("codsii") = Numero(_codsii) : v("numleg") = 0
        v("fecdoc") = Fecha(_fecdoc) : v("fecven") = Fecha(_fecven) : v("rutcte") = Numero(_rutcte)
        v("tipref1") = Numero(_tipref1) : v("docref1") = Numero(_docref1) : v("fecref1") = Fecha(_fecref1)
        v("tipref2") = Numero(_tipref2) : v("docref2") = Numero(_docref2) : v("fecref2") = Fecha(_fecref2)
        v("tipref3") = Numero(_tipref3) : v("docref3") = Numero(_docref3) : v("fecref3") = Fecha(_fecref3)
        v("tipref4") = Numero(_tipref4) : v("docref4") = Numero(_docref4) : v("fecref4") = Fecha(_fecref4)
        v("tipref5") = Numero(_tipref5) : v("docref5") = Numero(_docref5) : v("fecref5") = Fecha(_fecref5)
        v("codmon") = Numero(_codmon) : v("monpar") = Numero(_monpar) : v("codbod") = Numero(_codbod)
        v("boddes") = 0 : v("codcen") = Numero(_codcen) : v("flgimp") = _flgimp & ""
        v("glosa") = _glosa & "" : v("gloser") = ""
        v("subtotal") = Numero(_subtotal) : v("descuentos") = Numero(_descuentos) : v("recargos") = Numero(_recargos)
        v("neto") = Numero(_neto) : v("poriva") = Numero(_poriva) : v("iva") = Numero(_iva) : v("total") = Numero(_total)
        v("exento") = Numero(_exento) : v("totimpadi") = Numero(_totimpadi)
        v("codpag") = Numero(_codpag) : v("plapag") = Numero(_plapag) : v("codlis") = Numero(_codlis)
        v("codloc") = Numero(_codloc) : v("codcon") = Numero(_codcon) : v("codsuc") = Numero(_codsuc)
        v("codven") = Numero(_codven) : v("estado") = Numero(_estado)
        v("pattra") = _pattra & "" : v("ruttra") = Numero(_ruttra) : v("digtra") = _digtra & ""
        v("dirdes") = _dirdes & "" : v("regdes") = _regdes & "" : v("ciudes") = _ciudes & "" : v("comdes") = _comdes & ""
        v("coment") = _coment & "" : v("motivo") = Numero(_motivo) : v("codana") = Numero(_codana)
        v("logmod") = login_id & "" : v("fecmod") = Now
        Dim sql As String
        If nuevo Then
            v("loging") = login_id & "" : v("fecing") = Now
            sql = "INSERT INTO venEncabezado (" & String.Join(", ", v.Keys) & ") VALUES (@" & String.Join(", @", v.Keys) & ")"
        Else
            sql = "UPDATE venEncabezado SET " & String.Join(", ", v.Keys.Select(Function(k) k & " = @" & k)) &
                  " WHERE grudoc = @grudoc AND coddoc = @coddoc AND numinv = @numinv"
        End If
        Try
            Using cn As New SqlConnection(_strCon)
                Using cmd As New SqlCommand(sql, cn)
                    For Each k In v.Keys
                        cmd.Parameters.AddWithValue("@" & k, v(k))
                    Next
                    cn.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As SqlException
            _pkregistro = nuevo AndAlso (ex.Number = 2601 OrElse ex.Number = 2627)
            Log(DirDelLog, String.Format("ERROR – ‘{0}’", "Al Grabar Documento " & ex.Message), ex.StackTrace, mostrar, MessageBoxIcon.Error, "Error")
            Return False
        End Try
    End Function

End Class
