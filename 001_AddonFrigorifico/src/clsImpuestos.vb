' Holds one row of the VenImpuestos table, keyed by codigo, with descripcion and valor kept as
' strings; Leer loads it, Grabar saves it and Borrar deletes it through SQL text built with
' SqlTexto. The private _isondatabase flag makes Grabar choose UPDATE after a successful Leer or
' an earlier Grabar and INSERT otherwise, and Borrar clears it.
Imports System.Data.SqlClient

Public Class ClsImpuestos

    Private _codigo As String
    Private _descripcion As String
    Private _valor As String
    Private _bd As BD
    Private _isondatabase As Boolean

    Public Sub New(ByVal strCon As String)
        _bd = New BD(strCon)
    End Sub

    Public Property codigo() As String
        Get
            Return _codigo
        End Get
        Set(ByVal value As String)
            _codigo = value
        End Set
    End Property

    Public Property valor() As String
        Get
            Return _valor
        End Get
        Set(ByVal value As String)
            _valor = value
        End Set
    End Property

    Public Property descripcion() As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            _descripcion = value
        End Set
    End Property

    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    Public Function Leer() As Boolean

        Dim resultado As Boolean

        Dim sqlstring = " SELECT * FROM VenImpuestos "

        sqlstring = sqlstring & "WHERE codigo = '" & SqlTexto(_codigo) & "'"


        ' An empty or unset codigo skips the query: Leer then returns False and leaves
        ' _isondatabase as it was, so a later Grabar still follows the previous state.
        If _codigo <> "" Then
            Dim Dr As SqlDataReader = _bd.obtenerDatos(sqlstring)

            If Dr.Read() Then
                ' NULL columns keep the property's previous value.
                If IsDBNull(Dr("descripcion")) = False Then
                    _descripcion = Dr("descripcion")
                End If
                If IsDBNull(Dr("valor")) = False Then
                    _valor = Dr("valor")
                End If
                _isondatabase = True
                resultado = True
            Else
                _isondatabase = False
                resultado = False
            End If
            Dr.Close()
            ' CerrarBD is called after the reader is closed, once per lookup that reached the
            ' database.
            _bd.CerrarBD()
        End If

        Return resultado

    End Function

    Public Function Grabar() As Boolean

        Dim sqlstring As String

        If _isondatabase Then
            sqlstring = " UPDATE VenImpuestos "
            sqlstring = sqlstring & " SET    descripcion = '" & SqlTexto(_descripcion) & "'"
            ' valor is written as a quoted string literal, matching how the property holds it.
            sqlstring = sqlstring & "       ,valor = '" & SqlTexto(_valor) & "'"
            sqlstring = sqlstring & " WHERE  codigo = '" & SqlTexto(_codigo) & "'"

        Else
            sqlstring = " INSERT INTO VenImpuestos (codigo "
            sqlstring = sqlstring & "                   ,descripcion "
            sqlstring = sqlstring & "                   ,valor "
            sqlstring = sqlstring & ")"
            sqlstring = sqlstring & " VALUES ( '" & SqlTexto(_codigo) & "'"
            sqlstring = sqlstring & "         ,'" & SqlTexto(_descripcion) & "'"
            sqlstring = sqlstring & "         ,'" & SqlTexto(_valor) & "'"
            sqlstring = sqlstring & " )"
        End If

        _bd.EjecutarSQL(sqlstring, False, True)

        ' Set after the command so that a second Grabar on a new code updates instead of inserting
        ' twice.
        _isondatabase = True

        Return True

    End Function


    Public Function Borrar() As Boolean

        ' Left at its default False when the object was never read or saved, so no DELETE is sent
        ' and False is returned.
        Dim resultado As Boolean

        If _isondatabase Then
            Dim sqlstring As String

            sqlstring = " DELETE VenImpuestos "
            sqlstring = sqlstring & " WHERE  codigo = '" & SqlTexto(_codigo) & "'"

            _bd.EjecutarSQL(sqlstring, False, True)

            resultado = True

        End If

        _isondatabase = False

        Return resultado

    End Function

End Class
