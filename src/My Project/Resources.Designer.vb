Namespace My.Resources
    ''' <summary>
    ''' The program's images. The pictures themselves are not in the sources: each is a blank
    ''' placeholder of its size.
    ''' </summary>
    <HideModuleName()> Friend Module Resources
        Private Function Blank(ByVal Width As Integer, ByVal Height As Integer) As Bitmap
            Return New Bitmap(Width, Height)
        End Function

        Friend ReadOnly Property _30 As Bitmap
            Get
                Return Blank(800, 600)
            End Get
        End Property

        Friend ReadOnly Property GodLostFocusButtonNew As Bitmap
            Get
                Return Blank(100, 30)
            End Get
        End Property

        Friend ReadOnly Property Save As Bitmap
            Get
                Return Blank(32, 32)
            End Get
        End Property

        Friend ReadOnly Property Print As Bitmap
            Get
                Return Blank(32, 32)
            End Get
        End Property
    End Module
End Namespace
