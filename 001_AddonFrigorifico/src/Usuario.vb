Imports System.Data.SqlClient

''' <summary>
''' A user account with login, name, clave, cargo, avatar and per-module profile strings. Leer loads
''' all of these except avatar, while Grabar writes only login, nombre, clave and cargo.
''' </summary>
Public Class Usuario

    Private _login As String
    Private _nombre As String
    Private _clave As String
    Private _cargo As String
    ''' <summary>
    ''' No method here reads or writes this field in the database; it is only set and read through
    ''' the property.
    ''' </summary>
    Private _avatar As Image
    '----------------------Modulos de accesos -------------------
    Private _admin As String
    ''' <summary>
    ''' The admin and profile fields are filled by Leer and read by callers, but no method in this
    ''' class saves them.
    ''' </summary>
    Private _perfilVen As String
    Private _perfilInv As String
    Private _perfilCon As String
    Private _perfilFin As String
    Private _perfilPro As String
    Private _perfilRem As String

    Private _bd As BD
    ''' <summary>
    ''' Set by Leer and by a successful Grabar; it decides between UPDATE and INSERT.
    ''' </summary>
    Private _isondatabase As Boolean

    Public Sub New(ByVal strCon As String)
        ' Crear una instancia en memoria
        '   strCon = String de conexion
        Me._bd = New BD(strCon)
    End Sub

    Public Property login() As String
        Get
            Return Me._login
        End Get
        Set(value As String)
            Me._login = value
        End Set
    End Property

    Public Property nombre() As String
        Get
            Return Me._nombre
        End Get
        Set(value As String)
            Me._nombre = value

        End Set
    End Property

    Public Property clave() As String
        Get
            Return Me._clave
        End Get
        Set(value As String)
            Me._clave = value
        End Set
    End Property

    Public Property cargo() As String
        Get
            Return Me._cargo
        End Get
        Set(value As String)
            Me._cargo = value
        End Set
    End Property
    Public Property avatar() As Image
        Get
            Return Me._avatar
        End Get
        Set(value As Image)
            Me._avatar = value
        End Set
    End Property
    Public Property admin() As String
        Get
            Return Me._admin
        End Get
        Set(value As String)
            Me._admin = value
        End Set
    End Property
    Public Property perfilVen() As String
        Get
            Return Me._perfilVen
        End Get
        Set(value As String)
            Me._perfilVen = value
        End Set
    End Property
    Public Property perfilInv() As String
        Get
            Return Me._perfilInv
        End Get
        Set(value As String)
            Me._perfilInv = value
        End Set
    End Property
    Public Property perfilCon() As String
        Get
            Return Me._perfilCon
        End Get
        Set(value As String)
            Me._perfilCon = value
        End Set
    End Property
    Public Property perfilFin() As String
        Get
            Return Me._perfilFin
        End Get
        Set(value As String)
            Me._perfilFin = value
        End Set
    End Property
    Public Property perfilPro() As String
        Get
            Return Me._perfilPro
        End Get
        Set(value As String)
            Me._perfilPro = value
        End Set
    End Property
    Public Property perfilRem() As String
        Get
            Return Me._perfilRem
        End Get
        Set(value As String)
            Me._perfilRem = value
        End Set
    End Property

    ''' <summary>
    ''' Counts rows with a non-null login in Usuarios. It returns 0 when no reader is returned, no
    ''' row is read, or the count is DBNull.
    ''' </summary>
    Public Function ContarUsuarios() As Integer
        ' *** Cuenta el numero de usuarios
        Dim retorno As Integer = 0

        Dim sql As String = "SELECT COUNT(login) AS cuantos"
        sql = sql & " FROM Usuarios"

        Dim lector As SqlDataReader
        lector = Me._bd.obtenerDatos(sql)
        If IsNothing(lector) Then Return retorno

        If lector.Read = True Then
            ' The value is converted implicitly to Integer on assignment.
            If IsDBNull(lector("cuantos")) = False Then retorno = lector("cuantos")
        End If

        lector.Close()

        Return retorno

    End Function
    ''' <summary>
    ''' Reads the user by login and copies each non-null column. A DBNull column leaves that
    ''' property's previous value in place rather than clearing it.
    ''' </summary>
    Public Function Leer() As Boolean
        ' *** Busca el usuario en la BBDD.
        Dim retorno As Boolean = False

        Dim sql As String = ""

        ' The table is named with its database, Peldarex.dbo, whereas the other methods use the
        ' unqualified Usuarios of the connection's current database.
        sql = " SELECT * FROM Peldarex.dbo.Usuarios"
        sql = sql & " WHERE login = '" & Replace(Me._login, "'", "''") & "'"

        ' An empty or Nothing login skips the query and returns False, leaving the flag as it was.
        If Me._login = "" Then
        Else
            Dim lector As SqlDataReader
            lector = Me._bd.obtenerDatos(sql)
            If IsNothing(lector) Then Return False

            If lector.Read = True Then
                If IsDBNull(lector("login")) = False Then Me._login = lector("login")
                If IsDBNull(lector("nombre")) = False Then Me._nombre = lector("nombre")
                If IsDBNull(lector("clave")) = False Then Me._clave = lector("clave")
                If IsDBNull(lector("cargo")) = False Then Me._cargo = lector("cargo")
                If IsDBNull(lector("admin")) = False Then Me._admin = lector("admin")
                If IsDBNull(lector("perfilVen")) = False Then Me._perfilVen = lector("perfilVen")
                If IsDBNull(lector("perfilInv")) = False Then Me._perfilInv = lector("perfilInv")
                If IsDBNull(lector("perfilCon")) = False Then Me._perfilCon = lector("perfilCon")
                If IsDBNull(lector("perfilFin")) = False Then Me._perfilFin = lector("perfilFin")
                If IsDBNull(lector("perfilPro")) = False Then Me._perfilPro = lector("perfilPro")
                If IsDBNull(lector("perfilRem")) = False Then Me._perfilRem = lector("perfilRem")

                Me._isondatabase = True
                retorno = True
            Else
                Me._isondatabase = False
                retorno = False
            End If

            lector.Close()
        End If

        Return retorno
        '   False = No se ha leido nada
    End Function

    ''' <summary>
    ''' Saves the four core columns; neither branch writes admin, the profile fields or avatar.
    ''' </summary>
    Public Function Grabar() As Boolean
        ' *** Inserta o actualiza el registro (depende de la variable _IsOnDatabase

        Dim sql As String

        If Me._isondatabase = True Then
            ' Update

            sql = " UPDATE Usuarios "
            sql = sql & " SET    login = '" & Replace(Me._login, "'", "''") & "'"
            sql = sql & "       ,nombre = '" & Replace(Me._nombre, "'", "''") & "'"
            sql = sql & "       ,clave = '" & Replace(Me._clave, "'", "''") & "'"
            ' The WHERE clause uses the same login value that SET writes, so login acts as the key
            ' and cannot be renamed through this method.
            sql = sql & "       ,cargo = '" & Replace(Me._cargo, "'", "''") & "' WHERE login = '" & Replace(Me._login, "'", "''") & "'"

        Else
            ' Insert
            sql = " INSERT INTO Usuarios(login"
            sql = sql & "                     ,nombre"
            sql = sql & "                     ,clave"
            sql = sql & "                     ,cargo"
            sql = sql & ")"
            sql = sql & " VALUES ( '" & Replace(Me._login, "'", "''") & "'"
            sql = sql & "        ,'" & Replace(Me._nombre, "'", "''") & "'"
            sql = sql & "        ,'" & Replace(Me._clave, "'", "''") & "'"
            sql = sql & "        ,'" & Replace(Me._cargo, "'", "''") & "'"
            sql = sql & " )"
        End If

        Dim retorno As Boolean = Me._bd.EjecutarSQL(sql, False, True)

        ' Only a successful call marks the record as stored; after a failed insert the next call
        ' inserts again.
        If retorno Then Me._isondatabase = True

        Return retorno

    End Function

    ''' <summary>
    ''' Inserts a row with login and nombre both set to DEMO and no other columns. It runs no
    ''' existence check and returns True whatever EjecutarSQL reports.
    ''' </summary>
    Public Function CrearDemo() As Boolean
        ' *** Crea el usuario de demo si es que no existe

        ' Crea el usaurio demo
        Dim sql As String

        sql = " INSERT INTO Usuarios (login"
        sql = sql & "                     ,nombre"
        sql = sql & ")"
        sql = sql & " VALUES ('DEMO'"
        sql = sql & "        ,'DEMO'"
        sql = sql & " )"

        Me._bd.EjecutarSQL(sql, False, True)

        Return True
    End Function

    Public Function BorrarDemo() As Boolean
        ' *** Elimina el usuario de demo
        Dim sql As String

        sql = " DELETE Usuarios "
        ' Matches on nombre, so any user whose name is DEMO is removed, not only the one whose
        ' login is DEMO. The method returns True in every case.
        sql = sql & " WHERE  nombre = 'DEMO'"

        Me._bd.EjecutarSQL(sql, False, True)

        Return True

    End Function

    ''' <summary>
    ''' Calls sp_AutSistemas with three quoted arguments: sistema and login joined without a
    ''' separator, then rutempresa, then login. For example, sistema VEN and login abc send
    ''' 'VENabc', rutempresa, 'abc'. The ByRef parameters are not modified, and True is returned
    ''' regardless of the result.
    ''' </summary>
    Public Function CreaTabla(ByRef rutempresa As String, ByRef login As String, ByRef sistema As String) As Boolean
        ' Crea la tabla que guarda todas las autorizaciones
        Dim sql As String

        sql = " sp_AutSistemas '" & Replace(sistema & login, "'", "''") & "'"
        sql = sql & ", '" & Replace(rutempresa, "'", "''") & "'"
        sql = sql & ", " & "'" & Replace(login, "'", "''") & "'"
        Me._bd.EjecutarSQL(sql, False, True)

        Return True

    End Function
End Class
