Imports System.Data.SqlClient

''' <summary>
''' One document type of venDocumentos. BuscaCodSII finds the internal code (coddoc) and group of
''' the type with the given SII code.
''' </summary>
Public Class ClsMDocumentos

    Private _strCon As String
    Private _coddoc As String
    Private _codsii As String

    Sub New(strCon As String)
        _strCon = strCon
    End Sub

    Property coddoc As String
        Get
            Return _coddoc
        End Get
        Set(value As String)
            _coddoc = value
        End Set
    End Property

    Property CodSII As String
        Get
            Return _codsii
        End Get
        Set(value As String)
            _codsii = value
        End Set
    End Property

    ''' <summary>
    ''' True when a document type has the SII code in CodSII; coddoc then holds its code.
    ''' </summary>
    Function BuscaCodSII() As Boolean
        Dim lee As Boolean = False
        Try
            Using cn As New SqlConnection(_strCon)
                Using cmd As New SqlCommand("SELECT coddoc FROM venDocumentos WHERE codsii = @codsii", cn)
                    cmd.Parameters.AddWithValue("@codsii", CInt(_codsii))
                    cn.Open()
                    Dim resultado = cmd.ExecuteScalar()
                    If resultado IsNot Nothing AndAlso Not IsDBNull(resultado) Then
                        _coddoc = resultado.ToString
                        lee = True
                    End If
                End Using
            End Using
        Catch ex As Exception
            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", "Error al Buscar Documento " & ex.Message), ex.StackTrace, False, MessageBoxIcon.Error, "Error")
        End Try
        Return lee
    End Function

End Class
