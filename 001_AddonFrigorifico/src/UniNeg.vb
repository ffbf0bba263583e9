Imports System.Data.SqlClient

''' <summary>
''' Maps one row of conUnidadNegocio keyed by idunineg, with descripcion and comentario; the SQL
''' text is built inline rather than through procedures.
''' </summary>
Public Class UniNeg

    Private _codcen As String
    Private _nomcen As String
    Private _coment As String
    Private _bd As BD
    Private _isondatabase As Boolean

    Public Sub New(ByVal strCon As String)
        ' Crear una instancia en memoria
        Me._bd = New BD(strCon)
    End Sub

    Public Property codcen() As String
        Get
            Return Me._codcen
        End Get
        Set(value As String)
            Me._codcen = value
        End Set
    End Property

    Public Property nomcen() As String
        Get
            Return Me._nomcen
        End Get
        Set(value As String)
            Me._nomcen = value
        End Set
    End Property

    Public Property coment() As String
        Get
            Return Me._coment
        End Get
        Set(value As String)
            Me._coment = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up the row for codcen and fills nomcen and coment. It returns False when codcen is
    ''' empty, when no reader comes back, or when no row matches.
    ''' </summary>
    Public Function Leer() As Boolean
        ' *** Lee la unidad de negocio

        Dim retorno As Boolean

        Dim sql As String = ""

        sql = " SELECT * FROM conUnidadNegocio "
        sql = sql & "WHERE idunineg = '" & Replace(Me._codcen, "'", "''") & "'"

        ' In VB an empty or Nothing code compares equal to "", so no query runs and the method
        ' returns False without changing the flag.
        If Me._codcen = "" Then
        Else
            Dim lector As SqlDataReader
            lector = Me._bd.obtenerDatos(sql)
            If IsNothing(lector) Then Return False

            If lector.Read = True Then
                ' Columns are assigned without a DBNull check.
                Me._nomcen = lector("descripcion")
                Me._coment = lector("comentario")
                Me._isondatabase = True
                retorno = True
            Else
                Me._isondatabase = False
                retorno = False
            End If

            lector.Close()
        End If

        Return retorno

    End Function

    ''' <summary>
    ''' The update sets logmod and the insert sets loging, both from login_id. The key idunineg is
    ''' written only on insert; on update it serves only as the filter.
    ''' </summary>
    Public Function Grabar() As Boolean
        ' *** Inserta o actualiza el registro (depende de la variable _IsOnDatabase

        Dim sql As String

        If Me._isondatabase = True Then
            ' Update

            sql = " UPDATE conUnidadNegocio "
            sql = sql & " SET    descripcion  = '" & Replace(Me._nomcen, "'", "''") & "'"
            sql = sql & "       ,comentario  = '" & Replace(Me._coment, "'", "''") & "'"
            sql = sql & "       ,logmod  = '" & Replace(login_id, "'", "''") & "'"
            sql = sql & " WHERE  idunineg  = '" & Replace(Me._codcen, "'", "''") & "'"

        Else
            ' Insert
            sql = " INSERT INTO conUnidadNegocio (idunineg "
            sql = sql & "                   ,descripcion "
            sql = sql & "                   ,comentario "
            sql = sql & "                   ,loging "
            sql = sql & ")"
            sql = sql & " VALUES ( '" & Replace(Me._codcen, "'", "''") & "'"
            sql = sql & "        ,'" & Replace(Me._nomcen, "'", "''") & "'"
            sql = sql & "        ,'" & Replace(Me._coment, "'", "''") & "'"
            sql = sql & "        ,'" & Replace(login_id, "'", "''") & "'"
            sql = sql & " )"
        End If

        Dim retorno As Boolean = Me._bd.EjecutarSQL(sql, False, True)

        ' The flag is raised only on success, so a failed insert is retried as an insert.
        If retorno Then Me._isondatabase = True

        Return retorno

    End Function

    ''' <summary>
    ''' Runs the DELETE only for a row already loaded or saved through this instance; otherwise it
    ''' returns False without touching the database.
    ''' </summary>
    Public Function Borrar() As Boolean
        ' *** Borra la unidad de negocio
        '   Devuelve true si se borro. False si no existe
        Dim retorno As Boolean = False

        If Me._isondatabase = True Then
            Dim sql As String

            sql = " DELETE conUnidadNegocio "
            sql = sql & " WHERE  idunineg = '" & Replace(Me._codcen, "'", "''") & "'"

            retorno = Me._bd.EjecutarSQL(sql, False, True)
        End If

        ' Cleared on every path, so a Grabar after Borrar issues an INSERT.
        Me._isondatabase = False

        Return retorno
    End Function

    ''' <summary>
    ''' Returns one line, ending in CRLF, for each module whose count in the first row is above
    ''' zero. For example, TOTVEN 3, TOTCOT 0 and TOTINV 1 give "* Sistema de Ventas" then "*
    ''' Sistema de Inventario". An empty string means no count was positive, no row came back, or no
    ''' reader was returned.
    ''' </summary>
    Public Function Uso() As String
        ' A literal 0 is placed before the code inside the quotes, so codcen 12 is sent as '012'.
        Dim sql As String = "exec sp_conUnidadNegocio_uso '0" & Replace(Me._codcen, "'", "''") & "'"
        Dim lector As SqlDataReader
        lector = Me._bd.obtenerDatos(sql)
        Dim retorno As String = ""

        If IsNothing(lector) Then
        Else
            If lector.HasRows = True Then

                If lector.Read = True Then
                    If CInt(lector("TOTVEN")) > 0 Then
                        retorno = retorno & "* Sistema de Ventas" & vbCrLf
                    End If

                    If CInt(lector("TOTCOT")) > 0 Then
                        retorno = retorno & "* Cotizaciones" & vbCrLf
                    End If

                    If CInt(lector("TOTINV")) > 0 Then
                        retorno = retorno & "* Sistema de Inventario" & vbCrLf
                    End If
                End If
            End If
            lector.Close()
        End If

        Return retorno
    End Function

End Class
