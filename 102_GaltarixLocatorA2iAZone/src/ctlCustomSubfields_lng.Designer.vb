<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlCustomSubfields_lng
	
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	Friend Sub New()
		MyBase.New()
	End Sub
	
	'<summary>
	'  Returns the cached ResourceManager instance used by this class.
	'</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.A2iAZone.ctlCustomSubfields_lng", GetType(ctlCustomSubfields_lng).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	'<summary>
	'  Overrides the current thread's CurrentUICulture property for all
	'  resource lookups using this strongly typed resource class.
	'</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set(ByVal value As Global.System.Globalization.CultureInfo)
			resourceCulture = value
		End Set
	End Property
	
	Friend Shared ReadOnly Property ColOutputPath() As String
		Get
			Return ResourceManager.GetString("ColOutputPath", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ColRegexMatch() As String
		Get
			Return ResourceManager.GetString("ColRegexMatch", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ColRegexPrefix() As String
		Get
			Return ResourceManager.GetString("ColRegexPrefix", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ColRegexReplace() As String
		Get
			Return ResourceManager.GetString("ColRegexReplace", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Name() As String
		Get
			Return ResourceManager.GetString("Name", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property NameExists() As String
		Get
			Return ResourceManager.GetString("NameExists", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property SubfieldNameNoDotAllowed() As String
		Get
			Return ResourceManager.GetString("SubfieldNameNoDotAllowed", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ZoneNameEmpty() As String
		Get
			Return ResourceManager.GetString("ZoneNameEmpty", resourceCulture)
		End Get
	End Property
End Class
