Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The images of the designer's menus and items. Only the icons that the code turns into bitmaps are
    '''  held; a missing image gives Nothing.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property _Default() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_Default", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Button() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Button", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Button1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Button1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Clear16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Clear16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DBButonSign() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DBButonSign", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Field() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Field", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FieldGroup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FieldGroup", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FieldWrong_256_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FieldWrong_256_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FolderFieldGroup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FolderFieldGroup", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Font() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Font", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Griddot() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Griddot", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gridlines() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("gridlines", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Group() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Group", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Label() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Label", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Properties_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Properties_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TabDelete_16_2561() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TabDelete_16_2561", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TabInsert_16_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TabInsert_16_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TabMode() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TabMode", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TabNew_16_2561() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TabNew_16_2561", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Viewer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Viewer", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ClassNode_Normal_16_256() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ClassNode_Normal_16_256", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ValDesign1() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ValDesign1", resourceCulture), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
