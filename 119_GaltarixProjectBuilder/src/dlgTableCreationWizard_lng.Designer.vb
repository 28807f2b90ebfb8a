<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class dlgTableCreationWizard_lng
	
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	Friend Sub New()
		MyBase.New
	End Sub
	
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgTableCreationWizard_lng", GetType(dlgTableCreationWizard_lng).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set
			resourceCulture = value
		End Set
	End Property
	
	Friend Shared ReadOnly Property _new() As String
		Get
			Return ResourceManager.GetString("new", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Base_Class() As String
		Get
			Return ResourceManager.GetString("Base Class", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property caption() As String
		Get
			Return ResourceManager.GetString("caption", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property inherited() As String
		Get
			Return ResourceManager.GetString("inherited", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property InvalidClassName() As String
		Get
			Return ResourceManager.GetString("InvalidClassName", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property noloc() As String
		Get
			Return ResourceManager.GetString("noloc", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property NoTable() As String
		Get
			Return ResourceManager.GetString("NoTable", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property NoXDoc() As String
		Get
			Return ResourceManager.GetString("NoXDoc", resourceCulture)
		End Get
	End Property
End Class
