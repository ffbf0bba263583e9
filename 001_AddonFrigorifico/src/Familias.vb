' Keeps one row of the InvFamilia table in memory: the properties hold its columns, Leer fills
' them, Grabar writes them back, Borrar deletes the row by codfam, and FamEnUso runs
' sp_InvBusca_Familia for the current code. The private _isondatabase flag ties these calls
' together: Leer sets it when a row is found, Grabar sets it, Borrar clears it, and Grabar uses it
' to choose UPDATE or INSERT, so an existing family must be read before it is saved. Strings enter
' the SQL through SqlTexto and the Long fields enter as plain numbers.
Imports System.Data.SqlClient

Public Class Familias

    Private _codfam As String
    Private _nomfam As String
    Private _facturable As Long
    Private _controlstock As Long
    Private _exento As Long
    Private _bd As BD
    ''' <summary>
    ''' True after Leer finds a row or after Grabar runs, False after Leer finds none or after
    ''' Borrar; Grabar reads it to pick UPDATE over INSERT.
    ''' </summary>
    Private _isondatabase As Boolean
    ''' <summary>
    ''' Leer assigns this and _ProdTerminado only when their columns are not NULL, so a NULL in the
    ''' row leaves the value held before the read.
    ''' </summary>
    Private _MateriaPrima As Long
    Private _ProdTerminado As Long

    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Property codfam() As String
        Get
            Return _codfam
        End Get
        Set(ByVal value As String)
            _codfam = value
        End Set
    End Property

    Public Property nomfam() As String
        Get
            Return _nomfam
        End Get
        Set(ByVal value As String)
            _nomfam = value
        End Set
    End Property

    Public Property facturable() As Long
        Get
            Return _facturable
        End Get
        Set(ByVal value As Long)
            _facturable = value
        End Set
    End Property

    Public Property controlstock() As Long
        Get
            Return _controlstock
        End Get
        Set(ByVal value As Long)
            _controlstock = value
        End Set
    End Property

    Public Property exento() As Long
        Get
            Return _exento
        End Get
        Set(ByVal value As Long)
            _exento = value
        End Set
    End Property

    Public Property MateriaPrima() As Long
        Get
            Return _MateriaPrima
        End Get
        Set(ByVal value As Long)
            _MateriaPrima = value
        End Set
    End Property

    Public Property ProdTerminado() As Long
        Get
            Return _ProdTerminado
        End Get
        Set(ByVal value As Long)
            _ProdTerminado = value
        End Set
    End Property

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its quoted SQL literal, e.g. Carne's
    ''' becomes Carne''s.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Returns True when the stored procedure yields at least one row for the current codfam; the
    ''' row's contents are not looked at, and the reader is closed before returning.
    ''' </summary>
    Public Function FamEnUso() As Boolean

        Dim Resultado As Boolean

        Dim sqlstring = "exec sp_InvBusca_Familia "
        sqlstring = sqlstring & "'" & SqlTexto(_codfam) & "'"

        Dim Dr As SqlDataReader = _bd.obtenerDatos(sqlstring)

        If Dr.Read() Then
            Resultado = True
        Else
            Resultado = False
        End If

        Dr.Close()

        Return Resultado

    End Function

    Public Function Leer() As Boolean

        Dim resultado As Boolean

        Dim sqlstring = " SELECT * FROM InvFamilia "
        ' The key is codfam when it is not empty, otherwise nomfam; with codfam empty and nomfam
        ' 'Vacuno' the query becomes WHERE nomfam = 'Vacuno', and only the field not used as key
        ' is loaded from the first row read, so codfam gets filled here.
        If _codfam <> "" Then
            sqlstring = sqlstring & "WHERE codfam = '" & SqlTexto(_codfam) & "'"
        Else
            sqlstring = sqlstring & "WHERE nomfam = '" & SqlTexto(_nomfam) & "'"
        End If

        Dim Dr As SqlDataReader = _bd.obtenerDatos(sqlstring)

        If Dr.Read() Then
            If (_codfam <> "") Then
                _nomfam = Dr("nomfam")
            Else
                _codfam = Dr("codfam")
            End If

            _facturable = Dr("facturable")
            _controlstock = Dr("controlstock")
            _exento = Dr("exento")
            If IsDBNull(Dr("materiaprima")) = False Then
                _MateriaPrima = Dr("materiaprima")
            End If
            If IsDBNull(Dr("productoterminado")) = False Then
                _ProdTerminado = Dr("productoterminado")
            End If
            _isondatabase = True
            resultado = True
        Else
            _isondatabase = False
            resultado = False
        End If
        Dr.Close()
        Return resultado

    End Function

    Public Function Grabar() As Boolean

        Dim sqlstring As String

        ' UPDATE rewrites every column for the row matched by codfam; INSERT is used for objects
        ' never read or saved, or cleared by Borrar.
        If _isondatabase Then
            sqlstring = " UPDATE InvFamilia "
            sqlstring = sqlstring & " SET    nomfam       = '" & SqlTexto(_nomfam) & "'"
            sqlstring = sqlstring & "       ,facturable   = " & _facturable
            sqlstring = sqlstring & "       ,controlstock = " & _controlstock
            sqlstring = sqlstring & "       ,exento = " & _exento
            sqlstring = sqlstring & "       ,materiaprima = " & _MateriaPrima
            sqlstring = sqlstring & "       ,productoterminado = " & _ProdTerminado
            sqlstring = sqlstring & " WHERE  codfam = '" & SqlTexto(_codfam) & "'"
        Else
            sqlstring = " INSERT INTO InvFamilia (codfam, nomfam, facturable, controlstock, exento,materiaprima,productoterminado)"
            sqlstring = sqlstring & " VALUES ( '" & SqlTexto(_codfam) & "'"
            sqlstring = sqlstring & "         ,'" & SqlTexto(_nomfam) & "'"
            sqlstring = sqlstring & "         ," & _facturable
            sqlstring = sqlstring & "         ," & _controlstock
            sqlstring = sqlstring & "         ," & _exento
            sqlstring = sqlstring & "         ," & _MateriaPrima
            sqlstring = sqlstring & "         ," & _ProdTerminado
            sqlstring = sqlstring & " )"
        End If

        _bd.EjecutarSQL(sqlstring, False, True)

        ' Setting the flag here means a second Grabar on a new family issues an UPDATE rather than
        ' another INSERT of the same codfam.
        _isondatabase = True

        Return True

    End Function

    Public Function Borrar() As Boolean

        Dim resultado As Boolean = False

        If _isondatabase Then
            Dim sqlstring As String

            sqlstring = " DELETE InvFamilia "
            sqlstring = sqlstring & " WHERE  codfam = '" & SqlTexto(_codfam) & "'"

            _bd.EjecutarSQL(sqlstring, False, True)

            resultado = True

        End If

        ' Cleared in every case, so the next Grabar inserts the row anew.
        _isondatabase = False

        Return resultado

    End Function

End Class
