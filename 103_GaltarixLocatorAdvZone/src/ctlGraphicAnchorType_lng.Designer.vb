Option Strict On
Option Explicit On


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Class ctlGraphicAnchorType_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.ctlGraphicAnchorType_lng", GetType(ctlGraphicAnchorType_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property AnchorTypeBlob() As String
        Get
            Return ResourceManager.GetString("AnchorTypeBlob", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeBox() As String
        Get
            Return ResourceManager.GetString("AnchorTypeBox", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeCornerLowerLeft() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCornerLowerLeft", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeCornerLowerRight() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCornerLowerRight", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeCornerUpperLeft() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCornerUpperLeft", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeCornerUpperRight() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCornerUpperRight", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeCross() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCross", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeHorizontalLine() As String
        Get
            Return ResourceManager.GetString("AnchorTypeHorizontalLine", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeNone() As String
        Get
            Return ResourceManager.GetString("AnchorTypeNone", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeText() As String
        Get
            Return ResourceManager.GetString("AnchorTypeText", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeTLeft() As String
        Get
            Return ResourceManager.GetString("AnchorTypeTLeft", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeTLower() As String
        Get
            Return ResourceManager.GetString("AnchorTypeTLower", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeTRight() As String
        Get
            Return ResourceManager.GetString("AnchorTypeTRight", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeTUpper() As String
        Get
            Return ResourceManager.GetString("AnchorTypeTUpper", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property AnchorTypeVerticalLine() As String
        Get
            Return ResourceManager.GetString("AnchorTypeVerticalLine", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property BLOBAnchorType() As String
        Get
            Return ResourceManager.GetString("BLOBAnchorType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DialogText() As String
        Get
            Return ResourceManager.GetString("DialogText", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property GraphicAnchorType() As String
        Get
            Return ResourceManager.GetString("GraphicAnchorType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property grpAvailableAnchortypes() As String
        Get
            Return ResourceManager.GetString("grpAvailableAnchortypes", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Last() As String
        Get
            Return ResourceManager.GetString("Last", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lbAvalibleAnchorTypes() As String
        Get
            Return ResourceManager.GetString("lbAvalibleAnchorTypes", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lbCanTouchBorder() As String
        Get
            Return ResourceManager.GetString("lbCanTouchBorder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lblMinWidth() As String
        Get
            Return ResourceManager.GetString("lblMinWidth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lblThreshold() As String
        Get
            Return ResourceManager.GetString("lblThreshold", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lbMaxHeight() As String
        Get
            Return ResourceManager.GetString("lbMaxHeight", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lbMaxLength() As String
        Get
            Return ResourceManager.GetString("lbMaxLength", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lbMaxWidth() As String
        Get
            Return ResourceManager.GetString("lbMaxWidth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lbMinLength() As String
        Get
            Return ResourceManager.GetString("lbMinLength", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lbMMaxWidth() As String
        Get
            Return ResourceManager.GetString("lbMMaxWidth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lbMMLength() As String
        Get
            Return ResourceManager.GetString("lbMMLength", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property lbMMWidth() As String
        Get
            Return ResourceManager.GetString("lbMMWidth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TextAnchorType() As String
        Get
            Return ResourceManager.GetString("TextAnchorType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TTI_CanTouchBorder() As String
        Get
            Return ResourceManager.GetString("TTI_CanTouchBorder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TTI_Height() As String
        Get
            Return ResourceManager.GetString("TTI_Height", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TTI_Threshold() As String
        Get
            Return ResourceManager.GetString("TTI_Threshold", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property TTI_Width() As String
        Get
            Return ResourceManager.GetString("TTI_Width", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property WARNING_EqualAnchors() As String
        Get
            Return ResourceManager.GetString("WARNING_EqualAnchors", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property WARNING_NoAnchor() As String
        Get
            Return ResourceManager.GetString("WARNING_NoAnchor", resourceCulture)
        End Get
    End Property
End Class
