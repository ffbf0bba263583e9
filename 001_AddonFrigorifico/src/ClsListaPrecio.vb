''' <summary>
''' Keeps one price list's header (code, name, start and end dates), one article's code, name and
''' price, seven range pairs and a quantity, and moves them to and from the database through a
''' single BD object. Every statement is built as text from the current field values, so callers set
''' codigo, and CodBus, PreLis, the range pairs or cantidad where a method uses them, before calling
''' it. Read methods run a stored procedure or query, copy each non-null column of the first row
''' into its field, and set _isondatabase. Fields a read does not touch keep whatever an earlier
''' call or the caller left in them. Write methods return whatever EjecutarSQL returns.
''' </summary>
Public Class ClsListaPrecio

    ''' <summary>
    ''' Holds the last statement built by most methods; TraerPrecio and TraerPrecioRango declare a
    ''' local sql that hides this field, so after them it still holds the previous statement.
    ''' </summary>
    Private sql As String
    Private _Codigo As String
    Private _Nombre As String
    Private _F_Inicio As Date
    Private _F_Termino As Date
    Private _NumFolio As Integer
    Private _CodBus As String
    Private _NomArt As String
    Private _PreLis As String
    ''' <summary>
    ''' Created once in the constructor from the connection string; every read and write goes
    ''' through this instance.
    ''' </summary>
    Private _bd As BD
    ''' <summary>
    ''' Set True after a read finds a row or a write succeeds, and False when a read finds no row;
    ''' Borrar_Encabezado, TraerPrecio and TraerPrecioRango leave it as it was, and nothing in this
    ''' class reads it.
    ''' </summary>
    Private _isondatabase As Boolean
#Region "Campos Rango"
    ''' <summary>
    ''' Seven Integer and Decimal pairs, sent in order rf1, valor1 through rf7, valor7 by
    ''' Grabar_Detalle_Rango; nothing in this class reads them back from the database.
    ''' </summary>
    Private _rf1 As Integer
    Private _valor1 As Decimal

    Private _rf2 As Integer
    Private _valor2 As Decimal

    Private _rf3 As Integer
    Private _valor3 As Decimal

    Private _rf4 As Integer
    Private _valor4 As Decimal

    Private _rf5 As Integer
    Private _valor5 As Decimal

    Private _rf6 As Integer
    Private _valor6 As Decimal

    Private _rf7 As Integer
    Private _valor7 As Decimal
    ''' <summary>
    ''' Sent by TraerPrecioRango after being rounded in place, so the caller sees the rounded value
    ''' afterwards.
    ''' </summary>
    Private _cantidad As Decimal

#End Region
    Public Sub New(ByVal strCon As String)
        Me._bd = New BD(strCon)
    End Sub

    Public Property codigo() As String
        Get
            Return Me._Codigo
        End Get
        Set(ByVal value As String)
            Me._Codigo = value
        End Set
    End Property

    Public Property Nombre() As String
        Get
            Return Me._Nombre
        End Get
        Set(ByVal value As String)
            Me._Nombre = value
        End Set
    End Property

    Public Property F_Inicio() As Date
        Get
            Return Me._F_Inicio
        End Get
        Set(ByVal value As Date)
            Me._F_Inicio = value
        End Set
    End Property

    Public Property F_Termino() As Date
        Get
            Return Me._F_Termino
        End Get
        Set(ByVal value As Date)
            Me._F_Termino = value
        End Set
    End Property

    Public Property NumFolio() As Integer
        Get
            Return Me._NumFolio
        End Get
        Set(ByVal value As Integer)
            Me._NumFolio = value
        End Set
    End Property

    Public Property CodBus() As String
        Get
            Return Me._CodBus
        End Get
        Set(ByVal value As String)
            Me._CodBus = value
        End Set
    End Property

    Public Property NomArt() As String
        Get
            Return Me._NomArt
        End Get
        Set(ByVal value As String)
            Me._NomArt = value
        End Set
    End Property

    ''' <summary>
    ''' The price is kept as text: reads store the trimmed column text, ActualizaPrecio sends it
    ''' quoted as is, and Grabar_Detalle prefixes "0".
    ''' </summary>
    Public Property PreLis() As String
        Get
            Return Me._PreLis
        End Get
        Set(ByVal value As String)
            Me._PreLis = value
        End Set
    End Property

    'los campos para el rango'

    Public Overridable Property Rf1() As Integer
        Get
            Return Me._rf1
        End Get
        Set(ByVal value As Integer)
            Me._rf1 = value
        End Set
    End Property

    Public Overridable Property Valor1() As Decimal
        Get
            Return Me._valor1
        End Get
        Set(ByVal value As Decimal)
            Me._valor1 = value
        End Set
    End Property

    Public Overridable Property Rf2() As Integer
        Get
            Return Me._rf2
        End Get
        Set(ByVal value As Integer)
            Me._rf2 = value
        End Set
    End Property

    Public Overridable Property Valor2() As Decimal
        Get
            Return Me._valor2
        End Get
        Set(ByVal value As Decimal)
            Me._valor2 = value
        End Set
    End Property

    Public Overridable Property Rf3() As Integer
        Get
            Return Me._rf3
        End Get
        Set(ByVal value As Integer)
            Me._rf3 = value
        End Set
    End Property

    Public Overridable Property Valor3() As Decimal
        Get
            Return Me._valor3
        End Get
        Set(ByVal value As Decimal)
            Me._valor3 = value
        End Set
    End Property

    Public Overridable Property Rf4() As Integer
        Get
            Return Me._rf4
        End Get
        Set(ByVal value As Integer)
            Me._rf4 = value
        End Set
    End Property

    Public Overridable Property Valor4() As Decimal
        Get
            Return Me._valor4
        End Get
        Set(ByVal value As Decimal)
            Me._valor4 = value
        End Set
    End Property

    Public Overridable Property Rf5() As Integer
        Get
            Return Me._rf5
        End Get
        Set(ByVal value As Integer)
            Me._rf5 = value
        End Set
    End Property

    Public Overridable Property Valor5() As Decimal
        Get
            Return Me._valor5
        End Get
        Set(ByVal value As Decimal)
            Me._valor5 = value
        End Set
    End Property

    Public Overridable Property Rf6() As Integer
        Get
            Return Me._rf6
        End Get
        Set(ByVal value As Integer)
            Me._rf6 = value
        End Set
    End Property

    Public Overridable Property Valor6() As Decimal
        Get
            Return Me._valor6
        End Get
        Set(ByVal value As Decimal)
            Me._valor6 = value
        End Set
    End Property

    Public Overridable Property Rf7() As Integer
        Get
            Return Me._rf7
        End Get
        Set(ByVal value As Integer)
            Me._rf7 = value
        End Set
    End Property

    Public Overridable Property Valor7() As Decimal
        Get
            Return Me._valor7
        End Get
        Set(ByVal value As Decimal)
            Me._valor7 = value
        End Set
    End Property


    Public Overridable Property cantidad() As Decimal
        Get
            Return Me._cantidad
        End Get
        Set(ByVal value As Decimal)
            Me._cantidad = value
        End Set
    End Property


    ''' <summary>
    ''' Looks up the header by the trimmed code; on a hit copies name and both dates, returning
    ''' True, and on a miss returns False and leaves those fields unchanged.
    ''' </summary>
    Public Function Leer_Encabezado() As Boolean
        Me.sql = "Sp_VenListaEncabezado_Sel " + Literal(Trim(Me._Codigo))
        Dim dr1 As SqlClient.SqlDataReader = Me._bd.obtenerDatos(Me.sql)
        If dr1.Read() Then


            If Not IsDBNull(dr1("nomlis")) Then Me._Nombre = Trim(CStr(dr1("nomlis")))
            ' The column is turned into text and parsed back with CDate, so the parse follows the
            ' current culture's date rules.
            If Not IsDBNull(dr1("fecini")) Then Me._F_Inicio = CDate(Trim(CStr(dr1("fecini"))))
            If Not IsDBNull(dr1("fecfin")) Then Me._F_Termino = CDate(Trim(CStr(dr1("fecfin"))))
            Me._isondatabase = True
            Leer_Encabezado = True
        Else
            Me._isondatabase = False
            Leer_Encabezado = False

        End If
        dr1.Close()

    End Function

    ''' <summary>
    ''' Same as Leer_Encabezado but reads the header through the range-list procedure.
    ''' </summary>
    Public Function Leer_Encabezado_Rango() As Boolean
        Me.sql = "Sp_VenListaEncabezadoRango_Sel " + Literal(Trim(Me._Codigo))
        Dim dr1 As SqlClient.SqlDataReader = Me._bd.obtenerDatos(Me.sql)
        If dr1.Read() Then


            If Not IsDBNull(dr1("nomlis")) Then Me._Nombre = Trim(CStr(dr1("nomlis")))
            If Not IsDBNull(dr1("fecini")) Then Me._F_Inicio = CDate(Trim(CStr(dr1("fecini"))))
            If Not IsDBNull(dr1("fecfin")) Then Me._F_Termino = CDate(Trim(CStr(dr1("fecfin"))))
            Me._isondatabase = True
            Leer_Encabezado_Rango = True
        Else
            Me._isondatabase = False
            Leer_Encabezado_Rango = False

        End If
        dr1.Close()

    End Function

    ''' <summary>
    ''' Needs both codigo and CodBus; fills the article name and price from the first matching
    ''' detail row.
    ''' </summary>
    Public Function Leer_Detalle() As Boolean
        Me.sql = "Sp_VenListaDetalle_Sel " + Literal(Trim(Me._Codigo)) + ", " + Literal(Trim(Me._CodBus))
        Dim dr1 As SqlClient.SqlDataReader = Me._bd.obtenerDatos(Me.sql)
        If dr1.Read() Then

            If Not IsDBNull(dr1("nomart")) Then Me._NomArt = Trim(CStr(dr1("nomart")))
            If Not IsDBNull(dr1("prelis")) Then Me._PreLis = Trim(CStr(dr1("prelis")))
            Me._isondatabase = True
            Leer_Detalle = True
        Else
            Me._isondatabase = False
            Leer_Detalle = False

        End If
        dr1.Close()

    End Function

    ''' <summary>
    ''' Stores the highest codlis in VenListaEncabezado in NumFolio, not a next value. MAX always
    ''' yields one row, so on an empty table maximo is NULL, NumFolio keeps its old value and the
    ''' method still returns True.
    ''' </summary>
    Public Function Folio() As Boolean
        Me.sql = "SELECT MAX(codlis) AS maximo FROM VenListaEncabezado "

        Dim dr1 As SqlClient.SqlDataReader = Me._bd.obtenerDatos(Me.sql)
        If dr1.Read() Then
            If Not IsDBNull(dr1("maximo")) Then Me._NumFolio = CInt(Trim(CStr(dr1("maximo"))))
            _isondatabase = True
            Folio = True
        Else
            _isondatabase = False
            Folio = False

        End If
        dr1.Close()


    End Function

    Public Function ActualizaPrecio() As Boolean
        ' Unlike the read methods, codigo and CodBus are not trimmed here.
        sql = "Sp_VenActualiza_Precio " & Literal(Me._Codigo) & ", " & Literal(Me._CodBus) & ", " & Literal(Me._PreLis)

        ' Returns True only when the statement ran.
        Return Me._bd.EjecutarSQL(sql, False, True)

    End Function

    Public Function Grabar() As Boolean


        ' CStr of a Date uses the current culture's format, so the procedure receives the dates as
        ' text in that format. F_Termino goes through its property, which returns the same field.
        Me.sql = "Sp_venListaEncabezado_Ins " + Literal(_Codigo) + ", " + Literal(_Nombre) + ", " + Literal(CStr(_F_Inicio)) + ", " + Literal(CStr(F_Termino))

        Grabar = Me._bd.EjecutarSQL(Me.sql, False, True)
        If Grabar Then Me._isondatabase = True

    End Function

    Public Function Grabar_Rango() As Boolean
        ' Same argument list as Grabar, sent to the range-header insert procedure.
        Me.sql = "Sp_venListaEncabezadoRango_Ins " + Literal(_Codigo) + ", " + Literal(_Nombre) + ", " + Literal(CStr(_F_Inicio)) + ", " + Literal(CStr(F_Termino))

        Grabar_Rango = Me._bd.EjecutarSQL(Me.sql, False, True)
        If Grabar_Rango Then Me._isondatabase = True


    End Function
    ''' <summary>
    ''' The price is passed as "0" followed by PreLis: "1500" is sent as '01500', and an unset
    ''' PreLis is sent as '0'. The fourth argument is always an empty string.
    ''' </summary>
    Public Function Grabar_Detalle() As Boolean
        Me.sql = "Sp_VenListaDetalle_Ins " + Literal(_Codigo) + ", " + Literal(_CodBus) + ", " + Literal("0" + _PreLis) + ", ''"
        Grabar_Detalle = Me._bd.EjecutarSQL(Me.sql, False, True)
        If Grabar_Detalle Then Me._isondatabase = True
    End Function

    ''' <summary>
    ''' Appends the seven pairs unquoted after the quoted codes. The range integers are written as
    ''' plain digits. Each decimal's comma is replaced by a dot so a comma-separator culture still
    ''' yields a numeric literal: 12.5 printed as "12,5" is sent as 12.5. Decimal.ToString adds no
    ''' group separators, so the comma is only ever the decimal mark.
    ''' </summary>
    Public Function Grabar_Detalle_Rango() As Boolean
        Me.sql = "Sp_VenListaDetalleRango_Ins " + Literal(_Codigo) + ", " + Literal(_CodBus)
        sql += ", " & Me._rf1
        sql += ", " & _valor1.ToString.Replace(",", ".")
        sql += ", " & Me._rf2
        sql += ", " & _valor2.ToString.Replace(",", ".")
        sql += ", " & Me._rf3
        sql += ", " & _valor3.ToString.Replace(",", ".")
        sql += ", " & Me._rf4
        sql += ", " & _valor4.ToString.Replace(",", ".")
        sql += ", " & Me._rf5
        sql += ", " & _valor5.ToString.Replace(",", ".")
        sql += ", " & Me._rf6
        sql += ", " & _valor6.ToString.Replace(",", ".")
        sql += ", " & Me._rf7
        sql += ", " & _valor7.ToString.Replace(",", ".")
        Grabar_Detalle_Rango = Me._bd.EjecutarSQL(Me.sql, False, True)
        If Grabar_Detalle_Rango Then Me._isondatabase = True
    End Function

    ''' <summary>
    ''' Deletes by the untrimmed code and returns EjecutarSQL's result; _isondatabase is not
    ''' changed.
    ''' </summary>
    Public Function Borrar_Encabezado() As Boolean
        Me.sql = "Sp_VenListaEncabezado_Del " + Literal(Me._Codigo)

        Borrar_Encabezado = Me._bd.EjecutarSQL(Me.sql, False, True)


    End Function


    ''' <summary>
    ''' Runs the same detail procedure as Leer_Detalle but copies only the price. It also returns
    ''' False when obtenerDatos yields Nothing.
    ''' </summary>
    Public Function TraerPrecio() As Boolean
        Dim sql As String = "sp_VenListaDetalle_Sel " & Literal(_Codigo) & ", " & Literal(_CodBus)
        Dim dr As SqlClient.SqlDataReader = _bd.obtenerDatos(sql)
        If Not IsNothing(dr) Then
            If dr.Read Then
                If Not IsDBNull(dr("prelis")) Then Me._PreLis = Trim(CStr(dr("prelis")))
                TraerPrecio = True
                dr.Close()
            Else
                TraerPrecio = False
                dr.Close()
            End If
        Else
            TraerPrecio = False
        End If

    End Function

    ''' <summary>
    ''' Resets the price to "0" first, so a quantity with no matching range leaves "0" rather than
    ''' an earlier price.
    ''' </summary>
    Public Function TraerPrecioRango() As Boolean
        PreLis = CStr(0)
        ' Math.Round with no mode rounds halves to even: 2.5 becomes 2 and 3.5 becomes 4. The
        ' whole number then prints without a decimal separator when appended unquoted below.
        _cantidad = Math.Round(_cantidad, 0)
        Dim sql As String = "sp_venPreciorango " & Literal(_Codigo) & ", " & Literal(_CodBus) & " ," & _cantidad
        Dim dr As SqlClient.SqlDataReader = _bd.obtenerDatos(sql)
        If Not IsNothing(dr) Then
            If dr.Read Then
                ' The price comes from a column named Precio, not prelis as in the other price
                ' reads.
                If Not IsDBNull(dr("Precio")) Then Me._PreLis = Trim(CStr(dr("Precio")))
                TraerPrecioRango = True
                dr.Close()
            Else
                TraerPrecioRango = False
            End If
        Else
            TraerPrecioRango = False
        End If
        ' Closes the connection through BD on every path, which no other method here does.
        _bd.CerrarBD()
    End Function

    ''' <summary>
    ''' Always returns an empty string and uses no field.
    ''' </summary>
    Function uso() As String
        Return ""
    End Function

    Private Shared Function Literal(ByVal valor As String) As String
        ' Wraps the value in single quotes and doubles each quote inside it: O'Neil becomes
        ' 'O''Neil'. Nothing is treated as an empty string, giving ''.
        Return "'" & If(valor, "").Replace("'", "''") & "'"
    End Function
End Class
