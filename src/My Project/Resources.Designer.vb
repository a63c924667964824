Namespace My.Resources

    ''' <summary>
    ''' The images of My Project\Resources.resx, read through one ResourceManager.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("TorteNo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _19() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("19"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _383083_refresh_reload_icon_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("383083_refresh_reload_icon_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _383083_refresh_reload_icon_new() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("383083_refresh_reload_icon_new"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _exit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("exit"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icons8_expand_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icons8_expand_16"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
