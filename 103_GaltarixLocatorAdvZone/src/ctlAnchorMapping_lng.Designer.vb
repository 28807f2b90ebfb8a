Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlAnchorMapping_lng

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.ctlAnchorMapping_lng", GetType(ctlAnchorMapping_lng).Assembly)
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
    '''  Looks up a localized string similar to All.
    '''</summary>
    Friend Shared ReadOnly Property All() As String
        Get
            Return ResourceManager.GetString("All", resourceCulture)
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
    '''  Looks up a localized string similar to HorizontalLine.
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
    '''  Looks up a localized string similar to VerticalLine.
    '''</summary>
    Friend Shared ReadOnly Property AnchorTypeVerticalLine() As String
        Get
            Return ResourceManager.GetString("AnchorTypeVerticalLine", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Anchors.
    '''</summary>
    Friend Shared ReadOnly Property AvailableAnchors() As String
        Get
            Return ResourceManager.GetString("AvailableAnchors", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Best.
    '''</summary>
    Friend Shared ReadOnly Property Best() As String
        Get
            Return ResourceManager.GetString("Best", resourceCulture)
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
    '''  Looks up a localized string similar to Select one of the following anchor types you wish the validation anchor to be mapped to..
    '''</summary>
    Friend Shared ReadOnly Property DialogText() As String
        Get
            Return ResourceManager.GetString("DialogText", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The selected validation anchor types are different in the sample documents. MappAnchor will map all validation anchors of the selected validation anchor type..
    '''</summary>
    Friend Shared ReadOnly Property DifferentAnchorsInMultiSelect() As String
        Get
            Return ResourceManager.GetString("DifferentAnchorsInMultiSelect", resourceCulture)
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
    '''  Looks up a localized string similar to Name.
    '''</summary>
    Friend Shared ReadOnly Property HeaderName() As String
        Get
            Return ResourceManager.GetString("HeaderName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Anchor.
    '''</summary>
    Friend Shared ReadOnly Property HeaderType() As String
        Get
            Return ResourceManager.GetString("HeaderType", resourceCulture)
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
    '''  Looks up a localized string similar to All Validation Anchors..
    '''</summary>
    Friend Shared ReadOnly Property lbValidAnchor() As String
        Get
            Return ResourceManager.GetString("lbValidAnchor", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Mapping Name.
    '''</summary>
    Friend Shared ReadOnly Property MappingName() As String
        Get
            Return ResourceManager.GetString("MappingName", resourceCulture)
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
    '''  Looks up a localized string similar to Selected Anchors.
    '''</summary>
    Friend Shared ReadOnly Property SelectedAnchors() As String
        Get
            Return ResourceManager.GetString("SelectedAnchors", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Subfield.
    '''</summary>
    Friend Shared ReadOnly Property Subfield() As String
        Get
            Return ResourceManager.GetString("Subfield", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Text.
    '''</summary>
    Friend Shared ReadOnly Property TextAnchorType() As String
        Get
            Return ResourceManager.GetString("TextAnchorType", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Select one or more Anchors from the list below..
    '''</summary>
    Friend Shared ReadOnly Property TTI_RequiredAnchors() As String
        Get
            Return ResourceManager.GetString("TTI_RequiredAnchors", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Zone.
    '''</summary>
    Friend Shared ReadOnly Property Zone() As String
        Get
            Return ResourceManager.GetString("Zone", resourceCulture)
        End Get
    End Property

End Class
End Namespace
