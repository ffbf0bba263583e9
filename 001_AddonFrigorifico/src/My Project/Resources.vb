Namespace My.Resources

    ''' <summary>
    ''' The images the forms' designers use, as blank placeholders.
    ''' </summary>
    Friend Module Resources

        Friend ReadOnly Property Buscar As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Drop16 As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

    End Module

End Namespace
