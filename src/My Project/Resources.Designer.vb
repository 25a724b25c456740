Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Welnodor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property bg() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bg"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bgdark() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bgdark"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
