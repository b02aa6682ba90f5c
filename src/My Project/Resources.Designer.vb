Namespace My.Resources

    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GarriZo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property mivilio_logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mivilio_logo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zil() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("zil")
            End Get
        End Property

    End Module

End Namespace
