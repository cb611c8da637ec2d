Namespace My.Resources

    ''' <summary>
    ''' The project's resources, read from My Project/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("pptToImage.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' 预览时显示的加载图片
        ''' </summary>
        Friend ReadOnly Property loading() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("loading"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
