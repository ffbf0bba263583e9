' Wraps SQL Server access for the add-on: EjecutarSQL runs statements that return no rows, and
' obtenerDatos returns a reader for queries. Both open a fresh connection through AbrirBD, built
' from StrCon and not from the constructor's argument. Errors are written through Log instead of
' being thrown, except when the retry in obtenerDatos fails. EjecutarSQL closes its connection in
' Finally, while a reader from obtenerDatos keeps its connection open until the caller closes it.
Imports System.Data.SqlClient
Imports System.Windows.Forms.MessageBoxButtons
Imports System.Windows.Forms.MessageBoxIcon

Public Class BD
    Dim conBD As SqlConnection
    Private conBDole As OleDb.OleDbConnection
    Private unComando As SqlCommand
    ''' <summary>
    ''' Reset at the start of each EjecutarSQL call and set True only when Nuevo is True and SQL
    ''' Server reports error 2601 or 2627, the duplicate-key errors, so an insert can tell a
    ''' duplicate apart from other failures.
    ''' </summary>
    Public pkregistro As Boolean = False

    Sub New(strCon As String)
        Try
            conBD = New SqlConnection(strCon)

        Catch ex As Exception
            Log(DirDelLog, String.Format("ERROR ADDON – ‘{0}’ , Error al crear nueva Conexión ", ex.Message), Nothing, True, Warning, "Error de Conexión")
        End Try
    End Sub

    Function EjecutarSQL(Sql As String, Optional Nuevo As Boolean = False, Optional MostrarMsg As Boolean = True) As Boolean
        Dim mensajeError As String = ""
        Try
            pkregistro = False
            AbrirBD()
            Dim unComando = New SqlCommand(Sql, conBD)
            ' Allows 90 seconds per statement instead of the default 30.
            unComando.CommandTimeout = 90
            unComando.ExecuteNonQuery()
            EjecutarSQL = True
        Catch ex As SqlException
            If Nuevo Then
                ' MostrarMsg only silences this first log for duplicate keys; the Log call after
                ' this If still runs for every SqlException.
                If ex.Number = 2601 OrElse ex.Number = 2627 Then
                    pkregistro = True
                    If MostrarMsg Then Log(DirDelLog, String.Format("ERROR – ‘{0}’", "Al Ejecutar Consulta ") + ex.Message + Sql, " - " & mensajeError & "-" + ex.StackTrace + Sql, True, MessageBoxIcon.Error, mensajeError)
                Else
                    Log(DirDelLog, String.Format("ERROR – ‘{0}’", "Al Ejecutar Consulta ") + ex.Message + Sql, " - " & mensajeError & "-" + ex.StackTrace + Sql, True, MessageBoxIcon.Error, mensajeError)
                End If
            Else
                Log(DirDelLog, String.Format("ERROR – ‘{0}’", "Al Ejecutar Consulta ") + ex.Message + Sql, " - " & mensajeError & "-" + ex.StackTrace + Sql, True, MessageBoxIcon.Error, mensajeError)
            End If

            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", ex.Number.ToString.Trim & " " & ex.Message.Trim), Sql, True, Exclamation, "Error Conexión ")
            EjecutarSQL = False
        Catch ex As InvalidOperationException
            ' The connection did not open (AbrirBD has shown why), so the statement did not run.
            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", ex.Message.Trim), Sql, True, Exclamation, "Error Conexión ")
            EjecutarSQL = False
        Finally
            CerrarBD()
        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader, or Nothing on failure. The caller must Close it, which also closes
    ''' its connection.
    ''' </summary>
    Function obtenerDatos(sql) As SqlDataReader
        Try
            AbrirBD()
            unComando = New SqlCommand(sql, conBD)
            ' CloseConnection ties the connection to the reader, so CerrarBD is not called on
            ' success.
            obtenerDatos = unComando.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As SqlException

            ' 10053 and 10054 are socket errors for a dropped connection; one retry is made on a
            ' new connection, and if that retry fails its exception reaches the caller.
            If ex.Number = 10054 Or ex.Number = 10053 Then
                Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", "Error al Obtener Datos " & ex.Message.Trim), sql, True, Exclamation, "Error al Obtener Datos")
                AbrirBD()
                Dim unComando = New SqlCommand(sql, conBD)
                obtenerDatos = unComando.ExecuteReader(CommandBehavior.CloseConnection)
                Log(DirDelLog, String.Format("INFO ADDON - ‘{0}’", "Recuperación Conexión Exitosa" & ex.Message.Trim), sql, True, Exclamation, "Error al Obtener Datos")
            Else
                Try
                    Throw
                Catch ex1 As Exception
                    Log(DirDelLog, String.Format("INFO ADDON - ‘{0}’", ex.Message.Trim & ""), sql, True, Exclamation, "Error al Obtener Datos")
                    obtenerDatos = Nothing
                End Try
                obtenerDatos = Nothing
                CerrarBD()
            End If

        Catch ex As Exception

            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", "Error al Obtener Datos " & ex.Message.Trim), sql, True, Exclamation, "Error al Obtener Datos")
            obtenerDatos = Nothing
            CerrarBD()
        End Try
    End Function

    Sub AbrirBD()
        Try
            ' Each call replaces conBD, so the connection built in the constructor is never
            ' opened; if Open fails here, the error is only logged and the next command runs on a
            ' closed connection.
            conBD = New SqlConnection(StrCon)
            conBD.Open()
        Catch ex As SqlException
            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", ex.Number.ToString & " " & ex.Message), Nothing, True, Warning, "Error al Abrir Conexión")
        End Try
    End Sub
    Sub CerrarBD()
        ' Checking State first lets this run safely after a failed open.
        If conBD.State = ConnectionState.Open Then conBD.Close()
    End Sub

End Class
