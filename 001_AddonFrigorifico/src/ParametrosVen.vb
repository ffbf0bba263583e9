Imports System.Data.SqlClient

''' <summary>
''' The sales parameters (the one row of venParametros): the VAT rate moniva, the highest global
''' discount percentage and the document type proposed on a new sales document.
''' </summary>
Public Class ParametrosVen

    Private _strCon As String
    Private _moniva As Double
    Private _Max_desc_global As Integer
    Private _default_docto As Integer

    ''' <summary>
    ''' Only keeps the connection string, so the three values stay 0 until Leer succeeds.
    ''' </summary>
    Sub New(strCon As String)
        _strCon = strCon
    End Sub

    Property moniva As Double
        Get
            Return _moniva
        End Get
        Set(value As Double)
            _moniva = value
        End Set
    End Property

    Property Max_desc_global As Integer
        Get
            Return _Max_desc_global
        End Get
        Set(value As Integer)
            _Max_desc_global = value
        End Set
    End Property

    Property default_docto As Integer
        Get
            Return _default_docto
        End Get
        Set(value As Integer)
            _default_docto = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when venParametros gives a row. With no row, or when the query fails, it
    ''' returns False and keeps the previous values. A NULL column is the exception: it throws in
    ''' the conversion after the columns before it were already set.
    ''' </summary>
    Function Leer() As Boolean
        Dim lee As Boolean = False
        Try
            Using cn As New SqlConnection(_strCon)
                Using cmd As New SqlCommand("SELECT moniva, Max_desc_global, default_docto FROM venParametros", cn)
                    cn.Open()
                    Using dr As SqlDataReader = cmd.ExecuteReader
                        ' Only the first row is read, and the query has no ORDER BY, so with
                        ' several rows the server decides which one counts.
                        If dr.Read Then
                            _moniva = dr("moniva")
                            _Max_desc_global = dr("Max_desc_global")
                            _default_docto = dr("default_docto")
                            lee = True
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Passing False writes to the day's log file without showing a message, so callers
            ' must check the result.
            Log(DirDelLog, String.Format("ERROR ADDON - ‘{0}’", "Error al Leer Parametros de Ventas " & ex.Message), ex.StackTrace, False, MessageBoxIcon.Error, "Error")
        End Try
        Return lee
    End Function

End Class
