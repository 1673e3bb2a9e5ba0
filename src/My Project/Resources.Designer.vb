Namespace My.Resources

    '''<summary>
    '''  The project's images, read from the embedded My.Resources.resources (My Project\Resources.resx).
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("My.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property back() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("back", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property go() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("go", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _next() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("next", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _stop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stop", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property x2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("x2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
