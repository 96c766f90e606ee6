Namespace My.Resources

    'The program's own resources (My Project\Resources.resx): the images the export and report
    'windows show. Their art is not in the repository, so each is a blank placeholder.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ALNENOR.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property aa() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("aa"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property i() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("i"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property r() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("r"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
