Namespace My.Resources

    ''' <summary>
    ''' Recursos del proyecto. Las cuatro imágenes de tipo de boleto son marcadores en blanco.
    ''' </summary>
    Friend Module Resources

        Friend ReadOnly Property boleto_normal() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(24, 24)
            End Get
        End Property

        Friend ReadOnly Property boleto_reservado() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(24, 24)
            End Get
        End Property

        Friend ReadOnly Property boleto_cortesia() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(24, 24)
            End Get
        End Property

        Friend ReadOnly Property boleto_duro() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(24, 24)
            End Get
        End Property
    End Module
End Namespace
