Imports System.Data.SqlClient
Imports Addon_Frigorifico

''' <summary>
''' Reaches the tests' SQL Server stand-in directly, to lay down data before a job and to read what
''' the job stored. Each call starts the program's settings first.
''' </summary>
Public Module BaseDatos

    Public Sub Ejecutar(sql As String, ParamArray parametros() As Object)
        Using cn = Abrir(), cmd As New SqlCommand(sql, cn)
            Agregar(cmd, parametros)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Valor(sql As String, ParamArray parametros() As Object) As Object
        Using cn = Abrir(), cmd As New SqlCommand(sql, cn)
            Agregar(cmd, parametros)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function Abrir() As SqlConnection
        MdlVariables.Iniciar()
        Dim cn As New SqlConnection(StrCon)
        cn.Open()
        Return cn
    End Function

    Private Sub Agregar(cmd As SqlCommand, parametros() As Object)
        For i = 0 To parametros.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, parametros(i))
        Next
    End Sub

End Module
