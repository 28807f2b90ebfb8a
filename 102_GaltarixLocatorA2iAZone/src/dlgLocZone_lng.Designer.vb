''' <summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class dlgLocZone_lng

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
	Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.A2iAZone.dlgLocZone_lng", GetType(dlgLocZone_lng).Assembly)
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
Set
resourceCulture = value
End Set
End Property

Friend Shared ReadOnly Property AdjustSubfields() As String
Get
Return ResourceManager.GetString("AdjustSubfields", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property DefaultOcr() As String
Get
Return ResourceManager.GetString("DefaultOcr", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property DefaultOmr() As String
Get
Return ResourceManager.GetString("DefaultOmr", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property DeleteGroup() As String
Get
Return ResourceManager.GetString("DeleteGroup", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property DeleteParent() As String
Get
Return ResourceManager.GetString("DeleteParent", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property NoReferenceImage() As String
Get
Return ResourceManager.GetString("NoReferenceImage", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property SubfieldPrefix() As String
Get
Return ResourceManager.GetString("SubfieldPrefix", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property TabCustomSubfields() As String
Get
Return ResourceManager.GetString("TabCustomSubfields", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property TabGeneral() As String
Get
Return ResourceManager.GetString("TabGeneral", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property TabTestResults() As String
Get
Return ResourceManager.GetString("TabTestResults", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property TabZonalSubfields() As String
Get
Return ResourceManager.GetString("TabZonalSubfields", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property TabZones() As String
Get
Return ResourceManager.GetString("TabZones", resourceCulture)
End Get
End Property

Friend Shared ReadOnly Property ZoneName() As String
Get
Return ResourceManager.GetString("ZoneName", resourceCulture)
End Get
End Property
End Class
