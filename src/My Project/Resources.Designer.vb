Namespace My.Resources

    ''' <summary>
    ''' The strongly typed images of My Project\Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("GamePOS.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ColorBackground() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ColorBackground"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LorrolixLOGO() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LorrolixLOGO"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LorrolixSymbol() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LorrolixSymbol"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
