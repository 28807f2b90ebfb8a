Namespace My.Resources

    ''' <summary>
    ''' The images of the correction window's tools, looked up by name in the module's resources (an image that is
    ''' not there gives Nothing).
    ''' </summary>
    Friend Module Resources

        Private ReadOnly resourceMan As New Global.System.Resources.ResourceManager("Galtarix.Capture.Correction.Module.Resources", GetType(Resources).Assembly)

        Private Function Image(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(resourceMan.GetObject(name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property Dupe() As Global.System.Drawing.Bitmap
            Get
                Return Image("Dupe")
            End Get
        End Property

        Friend ReadOnly Property Cut_16() As Global.System.Drawing.Bitmap
            Get
                Return Image("Cut_16")
            End Get
        End Property

        Friend ReadOnly Property Copy_16() As Global.System.Drawing.Bitmap
            Get
                Return Image("Copy_16")
            End Get
        End Property

        Friend ReadOnly Property Paste_16() As Global.System.Drawing.Bitmap
            Get
                Return Image("Paste_16")
            End Get
        End Property

        Friend ReadOnly Property FirstField() As Global.System.Drawing.Bitmap
            Get
                Return Image("FirstField")
            End Get
        End Property

        Friend ReadOnly Property LastField() As Global.System.Drawing.Bitmap
            Get
                Return Image("LastField")
            End Get
        End Property

        Friend ReadOnly Property OCRResult() As Global.System.Drawing.Bitmap
            Get
                Return Image("OCRResult")
            End Get
        End Property

        Friend ReadOnly Property BlankField() As Global.System.Drawing.Bitmap
            Get
                Return Image("BlankField")
            End Get
        End Property

    End Module

End Namespace
