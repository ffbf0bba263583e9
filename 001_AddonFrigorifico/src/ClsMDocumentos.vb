Imports System.Data.SqlClient

''' <summary>
''' One document type of venDocumentos. BuscaCodSII finds the internal code (coddoc) and group of
''' the type with the given SII code; Leer reads the type coddoc of group Grupo.
''' </summary>
Public Class ClsMDocumentos

    Private _strCon As String
    Private _coddoc As String
    Private _codsii As String
    Private _grupo As String
    Private _afecto As String
    Private _lineas_detalle As Integer
    Private _largo_glosadet As Integer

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

    Property Grupo As String
        Get
            Return _grupo
        End Get
        Set(value As String)
            _grupo = value
        End Set
    End Property

    ''' <summary>"T" when the document's amounts carry VAT.</summary>
    Property afecto As String
        Get
            Return _afecto
        End Get
        Set(value As String)
            _afecto = value
        End Set
    End Property

    ''' <summary>The most lines the document holds.</summary>
    Property lineas_detalle As Integer
        Get
            Return _lineas_detalle
        End Get
        Set(value As Integer)
            _lineas_detalle = value
        End Set
    End Property

    ''' <summary>The longest line description the document prints.</summary>
    Property largo_glosadet As Integer
        Get
            Return _largo_glosadet
        End Get
        Set(value As Integer)
            _largo_glosadet = value
        End Set
    End Property

    ''' <summary>
    ''' True when the document type coddoc of group Grupo exists; CodSII, afecto, lineas_detalle
    ''' and largo_glosadet then hold its values.
    ''' </summary>
    Function Leer() As Boolean
        Dim lee As Boolean = False
        Try
            Using cn As New SqlConnection(_strCon)
                Using cmd As New SqlCommand("SELECT codsii, afecto, lineas_detalle, largo_glosadet FROM venDocumentos WHERE coddoc = @coddoc AND grudoc = @grudoc", cn)
                    cmd.Parameters.AddWithValue("@coddoc", CInt(_coddoc))
                    cmd.Parameters.AddWithValue("@grudoc", CInt(_grupo))
                    cn.Open()
                    Using dr As SqlDataReader = cmd.ExecuteReader
                        If dr.Read Then
                            _codsii = dr("codsii").ToString
                            _afecto = dr("afecto") & ""
                            _lineas_detalle = dr("lineas_detalle")
                            _largo_glosadet = dr("largo_glosadet")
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
