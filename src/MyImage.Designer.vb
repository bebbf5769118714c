Namespace WinTagEnter.MyImage

    ''' <summary>
    ''' Obrázky z MyImage.resx. The art is missing, so each one is a blank placeholder.
    ''' </summary>
    Friend Module MyImage
        Friend ReadOnly ResourceManager As New Resources.ResourceManager("WinTagEnter.MyImage", GetType(MyImage).Assembly)

        Friend ReadOnly Property WTE_01 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_01"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_02 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_02"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_03 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_03"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_06 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_06"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_11 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_11"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_12 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_12"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_16 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_16"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_T_01 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_T_01"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_T_02 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_T_02"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_T_03 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_T_03"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property WTE_T_05 As Bitmap
            Get
                Return CType(ResourceManager.GetObject("WTE_T_05"), Bitmap)
            End Get
        End Property
    End Module
End Namespace
