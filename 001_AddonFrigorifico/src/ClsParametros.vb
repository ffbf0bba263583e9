Imports System.Data.SqlClient

''' <summary>
''' The add-on's parameters (the one row of addFrigParametros): codbuscert is the article of the
''' certification line (origin type 9999) of an invoice.
''' </summary>
Public Class ClsParametros

    Private _strCon As String
    Private _codbuscert As String

    Sub New(strCon As String)
        _strCon = strCon
    End Sub

    Property codbuscert As String
        Get
            Return _codbuscert
        End Get
        Set(value As String)
            _codbuscert = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the first row of addFrigParametros with no filter. An empty table returns False and
    ''' leaves codbuscert unchanged, which is Nothing on a new instance.
    ''' </summary>
    Function Leer() As Boolean
        Dim lee As Boolean = False
        Try
            Using cn As New SqlConnection(_strCon)
                Using cmd As New SqlCommand("SELECT codbuscert FROM addFrigParametros", cn)
                    cn.Open()
                    Using dr As SqlDataReader = cmd.ExecuteReader
                        If dr.Read Then
                            ' Appending "" turns a null codbuscert into an empty string.
                            _codbuscert = dr("codbuscert") & ""
                            lee = True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Failures are logged without a message box, and the caller only sees False.
            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", "Error al Leer Parametros " & ex.Message), ex.StackTrace, False, MessageBoxIcon.Error, "Error")
        End Try
        Return lee
    End Function

End Class
