Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlAnchors_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.ctlAnchors_lng", GetType(ctlAnchors_lng).Assembly)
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

    '''<summary>
    '''  Looks up a localized string similar to Anchor.
    '''</summary>
    Friend Shared ReadOnly Property Anchor() As String
        Get
            Return ResourceManager.GetString("Anchor", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Blob.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeBlob() As String
        Get
            Return ResourceManager.GetString("AnchorTypeBlob", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Box.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeBox() As String
        Get
            Return ResourceManager.GetString("AnchorTypeBox", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to CornerLowerLeft.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeCornerLowerLeft() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCornerLowerLeft", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to CornerLowerRight.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeCornerLowerRight() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCornerLowerRight", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to CornerUpperLeft.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeCornerUpperLeft() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCornerUpperLeft", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to CornerUpperRight.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeCornerUpperRight() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCornerUpperRight", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cross.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeCross() As String
        Get
            Return ResourceManager.GetString("AnchorTypeCross", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Horizontal Line.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeHorizontalLine() As String
        Get
            Return ResourceManager.GetString("AnchorTypeHorizontalLine", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to None.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeNone() As String
        Get
            Return ResourceManager.GetString("AnchorTypeNone", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to String.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeText() As String
        Get
            Return ResourceManager.GetString("AnchorTypeText", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to TLeft.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeTLeft() As String
        Get
            Return ResourceManager.GetString("AnchorTypeTLeft", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to TLower.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeTLower() As String
        Get
            Return ResourceManager.GetString("AnchorTypeTLower", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to TRight.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeTRight() As String
        Get
            Return ResourceManager.GetString("AnchorTypeTRight", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to TUpper.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeTUpper() As String
        Get
            Return ResourceManager.GetString("AnchorTypeTUpper", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Vertical Line.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeVerticalLine() As String
        Get
            Return ResourceManager.GetString("AnchorTypeVerticalLine", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to BLOB.
    '''</summary>
    Friend Shared ReadOnly Property BLOBAnchorType() As String
        Get
            Return ResourceManager.GetString("BLOBAnchorType", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Graphic.
    '''</summary>
    Friend Shared ReadOnly Property GraphicAnchorType() As String
        Get
            Return ResourceManager.GetString("GraphicAnchorType", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Group.
    '''</summary>
    Friend Shared ReadOnly Property Group() As String
        Get
            Return ResourceManager.GetString("Group", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Last.
    '''</summary>
    Friend Shared ReadOnly Property Last() As String
        Get
            Return ResourceManager.GetString("Last", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The name you have chosen already exists.
    '''</summary>
    Friend Shared ReadOnly Property NameExists() As String
        Get
            Return ResourceManager.GetString("NameExists", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to None.
    '''</summary>
    Friend Shared ReadOnly Property None() As String
        Get
            Return ResourceManager.GetString("None", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to No sample document defined..
    '''</summary>
    Friend Shared ReadOnly Property NoSampleDocument() As String
        Get
            Return ResourceManager.GetString("NoSampleDocument", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Name.
    '''</summary>
    Friend Shared ReadOnly Property TGridHeaderName() As String
        Get
            Return ResourceManager.GetString("TGridHeaderName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Page.
    '''</summary>
    Friend Shared ReadOnly Property TGridHeaderPage() As String
        Get
            Return ResourceManager.GetString("TGridHeaderPage", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Type.
    '''</summary>
    Friend Shared ReadOnly Property TGridHeaderType() As String
        Get
            Return ResourceManager.GetString("TGridHeaderType", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Valid.
    '''</summary>
    Friend Shared ReadOnly Property TGridHeaderValid() As String
        Get
            Return ResourceManager.GetString("TGridHeaderValid", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Tree View.
    '''</summary>
    Friend Shared ReadOnly Property TreeGrid() As String
        Get
            Return ResourceManager.GetString("TreeGrid", resourceCulture)
        End Get
    End Property

End Class
