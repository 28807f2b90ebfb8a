Namespace My.Resources

    '''<summary>
    '''  The module's images, read from its resources by name; an image that the resources lack gives Nothing.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Galtarix.Capture.DocumentReview.Module.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property PageMove_beginning() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PageMove_beginning"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PageMove_end() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PageMove_end"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PageMove_left() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PageMove_left"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PageMove_right() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PageMove_right"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sticky_Note_Add() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Sticky_Note_Add"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sticky_Note_Show() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Sticky_Note_Show"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
