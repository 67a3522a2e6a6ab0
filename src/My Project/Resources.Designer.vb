Namespace My.Resources

    'The project's resources, read from My Project\Resources.resx.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CIE1931xy.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property CIE1931xy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CIE1931xy"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
