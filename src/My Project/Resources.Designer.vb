Namespace My.Resources

    'Strongly typed access to the images of Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Falcon_Rel.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Excel32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Excel32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Excel16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Excel16x16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property apdf_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("apdf_32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigation_first32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigation_first32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigation_previous32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigation_previous32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigation_next32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigation_next32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigation_last32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigation_last32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property printer32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("printer32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property home32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("home32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property search32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("search32x32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property search1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("search1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
