Namespace My.Resources

    'The program's pictures and icons, read from Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("ThumbNail.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property folder() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete_over() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete_over"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property box_open() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("box_open"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property oranges() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("oranges"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property camera() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("camera"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property tips() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("tips"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property zoom() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("zoom"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Info32() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Info32"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property date_and_time() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("date_and_time"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
