Imports System.Data.SqlClient

''' <summary>
''' One customer of conCtacte, read by its RUT. retenedor 1 means the customer withholds the
''' additional taxes itself, so the invoice charges none.
''' </summary>
Public Class Clientes

    Private _strCon As String
    Private _rutcte As String
    Private _digcte As String
    Private _nomcte As String
    Private _retenedor As Integer

    Sub New(strCon As String)
        _strCon = strCon
    End Sub

    Property rutcte As String
        Get
            Return _rutcte
        End Get
        Set(value As String)
            _rutcte = value
        End Set
    End Property

    Property digcte As String
        Get
            Return _digcte
        End Get
        Set(value As String)
            _digcte = value
        End Set
    End Property

    Property nomcte As String
        Get
            Return _nomcte
        End Get
        Set(value As String)
            _nomcte = value
        End Set
    End Property

    Property retenedor As Integer
        Get
            Return _retenedor
        End Get
        Set(value As Integer)
            _retenedor = value
        End Set
    End Property

    ''' <summary>
    ''' True when conCtacte has the customer rutcte; a customer not found leaves retenedor 0.
    ''' </summary>
    Function Leer() As Boolean
        Dim lee As Boolean = False
        ' Resetting first means a missed read, a failed read or a null retenedor column yields 0
        ' rather than the previous customer's value.
        _retenedor = 0
        Try
            Using cn As New SqlConnection(_strCon)
                Using cmd As New SqlCommand("SELECT digcte, nomcte, retenedor FROM conCtacte WHERE rutcte = @rutcte", cn)
                    ' Val reads only the leading number and gives 0 for text without digits. For
                    ' example, "12345678-9" gives 12345678 because Val stops at "-".
                    cmd.Parameters.AddWithValue("@rutcte", CLng(Val(_rutcte)))
                    cn.Open()
                    Using dr As SqlDataReader = cmd.ExecuteReader
                        ' When no row matches, digcte and nomcte are left as they were, so they
                        ' may still hold a previous customer's data.
                        If dr.Read Then
                            ' Appending "" turns a DBNull column into an empty string.
                            _digcte = dr("digcte") & ""
                            _nomcte = dr("nomcte") & ""
                            If Not IsDBNull(dr("retenedor")) Then _retenedor = dr("retenedor")
                            lee = True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Errors are logged silently and Leer returns False, the same result as a customer not
            ' found.
            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", "Error al Leer Cliente " & ex.Message), ex.StackTrace, False, MessageBoxIcon.Error, "Error")
        End Try
        Return lee
    End Function

End Class
