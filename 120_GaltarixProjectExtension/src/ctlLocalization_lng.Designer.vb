<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlLocalization_lng
	
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	Friend Sub New()
		MyBase.New
	End Sub
	
	'''<summary>
	'''  Returns the cached ResourceManager instance used by this class.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlLocalization_lng", GetType(ctlLocalization_lng).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	'''<summary>
	'''  Overrides the current thread's CurrentUICulture property for all
	'''  resource lookups using this strongly typed resource class.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set
			resourceCulture = value
		End Set
	End Property
	
	Friend Shared ReadOnly Property Installed() As String
		Get
			Return ResourceManager.GetString("Installed", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Language() As String
		Get
			Return ResourceManager.GetString("Language", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property LanguageID() As String
		Get
			Return ResourceManager.GetString("LanguageID", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property NotDefined() As String
		Get
			Return ResourceManager.GetString("NotDefined", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property NoTranslation() As String
		Get
			Return ResourceManager.GetString("NoTranslation", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property QuestionClearLanguage() As String
		Get
			Return ResourceManager.GetString("QuestionClearLanguage", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property QuestionDeleteLanguage() As String
		Get
			Return ResourceManager.GetString("QuestionDeleteLanguage", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property QuestionDeleteLanguages() As String
		Get
			Return ResourceManager.GetString("QuestionDeleteLanguages", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property QuestionExportSeveralLanguages() As String
		Get
			Return ResourceManager.GetString("QuestionExportSeveralLanguages", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property QuestionOverwriteLanguage() As String
		Get
			Return ResourceManager.GetString("QuestionOverwriteLanguage", resourceCulture)
		End Get
	End Property
End Class
