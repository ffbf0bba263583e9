Imports System.Data.SqlClient

''' <summary>
''' One article of InvArticulos. Leer and LeerBus look it up by the global codigobus; Leer takes
''' codbar instead when it is set.
''' </summary>
Public Class Articulos

    Private _strCon As String
    Private _codbus As String
    ''' <summary>
    ''' The empty start makes Leer use LeerBus until a caller sets a bar code. Buscar never writes
    ''' _codbar, so a bar code once set keeps steering Leer to the bar-code query until it is reset
    ''' to "".
    ''' </summary>
    Private _codbar As String = ""
    Private _codfam As String
    Private _codsub As String
    Private _codart As String
    Private _nomart As String
    Private _coduni As Integer
    Private _precio As Double
    Private _imp_adi As Integer

    Sub New(strCon As String)
        _strCon = strCon
    End Sub

    Property codbus As String
        Get
            Return _codbus
        End Get
        Set(value As String)
            _codbus = value
        End Set
    End Property

    Property codbar As String
        Get
            Return _codbar
        End Get
        Set(value As String)
            _codbar = value
        End Set
    End Property

    Property codfam As String
        Get
            Return _codfam
        End Get
        Set(value As String)
            _codfam = value
        End Set
    End Property

    Property codsub As String
        Get
            Return _codsub
        End Get
        Set(value As String)
            _codsub = value
        End Set
    End Property

    Property codart As String
        Get
            Return _codart
        End Get
        Set(value As String)
            _codart = value
        End Set
    End Property

    Property nomart As String
        Get
            Return _nomart
        End Get
        Set(value As String)
            _nomart = value
        End Set
    End Property

    Property coduni As Integer
        Get
            Return _coduni
        End Get
        Set(value As Integer)
            _coduni = value
        End Set
    End Property

    Property precio As Double
        Get
            Return _precio
        End Get
        Set(value As Double)
            _precio = value
        End Set
    End Property

    Property imp_adi As Integer
        Get
            Return _imp_adi
        End Get
        Set(value As Integer)
            _imp_adi = value
        End Set
    End Property

    ''' <summary>
    ''' True when an article has the bar code codbar or, with codbar empty, the search code codigobus.
    ''' </summary>
    Function Leer() As Boolean
        ' A bar code takes priority over the search code. Any non-empty codbar skips codigobus
        ' entirely, even when the bar-code query finds nothing.
        If _codbar <> "" Then
            Return Buscar("SELECT * FROM InvArticulos WHERE codbar = @codigo", _codbar)
        End If
        Return LeerBus()
    End Function

    ''' <summary>
    ''' True when an article has the search code codigobus.
    ''' </summary>
    Function LeerBus() As Boolean
        ' The codbus property is not the search key here. It is only an output, filled from the
        ' row found.
        Return Buscar("SELECT * FROM InvArticulos WHERE codbus = @codigo", codigobus)
    End Function

    Private Function Buscar(sql As String, codigo As String) As Boolean
        Dim lee As Boolean = False
        Try
            Using cn As New SqlConnection(_strCon)
                Using cmd As New SqlCommand(sql, cn)
                    ' A Nothing code is sent as "" so that the parameter always carries a value.
                    cmd.Parameters.AddWithValue("@codigo", If(codigo, ""))
                    cn.Open()
                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        ' Only the first row is used. The query has no ORDER BY, so when several
                        ' articles share a code, the server decides which one is taken.
                        If dr.Read() Then
                            ' After a bar-code lookup, codbus is overwritten with the found
                            ' article's search code.
                            _codbus = dr("codbus").ToString
                            _codfam = dr("codfam").ToString
                            _codsub = dr("codsub").ToString
                            _codart = dr("codart").ToString
                            _nomart = dr("nomart").ToString
                            ' Null numeric columns become 0. If a conversion throws, the Catch
                            ' returns False, but fields assigned above keep their new values.
                            _coduni = If(IsDBNull(dr("coduni")), 0, CInt(dr("coduni")))
                            _precio = If(IsDBNull(dr("precio")), 0, CDbl(dr("precio")))
                            _imp_adi = If(IsDBNull(dr("imp_adi")), 0, CInt(dr("imp_adi")))
                            lee = True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' The error is logged without a message box (False) and swallowed. Callers cannot tell
            ' it apart from an article that was not found.
            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", "Error al Leer Articulo " & ex.Message), ex.StackTrace, False, MessageBoxIcon.Error, "Error")
        End Try
        Return lee
    End Function

End Class
