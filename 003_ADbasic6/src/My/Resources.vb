Namespace My.Resources
    ''' <summary>
    ''' Bilder der Prozesszeilen. Die Originalbilder fehlen; jedes ist ein leerer weißer Platzhalter.
    ''' </summary>
    Friend Module Resources
        ''' <summary>
        ''' Each call builds a new 16 by 16 bitmap and caches nothing, so every caller gets its own
        ''' object and is responsible for disposing it.
        ''' </summary>
        Private Function Platzhalter() As Bitmap
            Dim Bild As New Bitmap(16, 16)
            ' The Graphics is disposed before the bitmap is returned, so drawing is finished and
            ' the bitmap holds only the white fill.
            Using g As Graphics = Graphics.FromImage(Bild)
                g.Clear(Color.White)
            End Using
            Return Bild
        End Function
        ''' <summary>
        ''' Like every property below, each read returns a different, freshly filled bitmap, so two
        ''' reads are never the same object by reference.
        ''' </summary>
        Friend ReadOnly Property Run2 As Bitmap
            Get
                Return Platzhalter()
            End Get
        End Property
        Friend ReadOnly Property Leer As Bitmap
            Get
                Return Platzhalter()
            End Get
        End Property
        Friend ReadOnly Property Play5 As Bitmap
            Get
                Return Platzhalter()
            End Get
        End Property
        Friend ReadOnly Property Stop3 As Bitmap
            Get
                Return Platzhalter()
            End Get
        End Property
        Friend ReadOnly Property Debug As Bitmap
            Get
                Return Platzhalter()
            End Get
        End Property
        Friend ReadOnly Property DebugRot As Bitmap
            Get
                Return Platzhalter()
            End Get
        End Property
        Friend ReadOnly Property Expiration As Bitmap
            Get
                Return Platzhalter()
            End Get
        End Property
        ''' <summary>
        ''' All these images have identical pixels, so on screen they cannot be told apart.
        ''' </summary>
        Friend ReadOnly Property Control_StackPanel As Bitmap
            Get
                Return Platzhalter()
            End Get
        End Property
        Friend ReadOnly Property History As Bitmap
            Get
                Return Platzhalter()
            End Get
        End Property
    End Module
End Namespace
