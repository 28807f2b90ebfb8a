Option Strict On
Option Explicit On

Imports System

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module ctlClassificationResults_lng
	
	Private resourceMan As Global.System.Resources.ResourceManager
	
	Private resourceCulture As Global.System.Globalization.CultureInfo
	
	'''<summary>
	'''  Returns the cached ResourceManager instance used by this class.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlClassificationResults_lng", GetType(ctlClassificationResults_lng).Assembly)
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
	Friend Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set(ByVal value As Global.System.Globalization.CultureInfo)
			resourceCulture = value
		End Set
	End Property
	
	Friend ReadOnly Property _unconfident_() As String
		Get
			Return ResourceManager.GetString("(unconfident)", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property _with() As String
		Get
			Return ResourceManager.GetString("with", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property A_reclassification_was_made_in_script() As String
		Get
			Return ResourceManager.GetString("A reclassification was made in script", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property as_the_default_classification_result() As String
		Get
			Return ResourceManager.GetString("as the default classification result", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Class_Name() As String
		Get
			Return ResourceManager.GetString("Class Name", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property ClassId() As String
		Get
			Return ResourceManager.GetString("ClassId", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Classification_result_was_redirected() As String
		Get
			Return ResourceManager.GetString("Classification result was redirected", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property ClassificationResults() As String
		Get
			Return ResourceManager.GetString("ClassificationResults", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property ClassificationResultsFor() As String
		Get
			Return ResourceManager.GetString("ClassificationResultsFor", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Confidence() As String
		Get
			Return ResourceManager.GetString("Confidence", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Normal_classification_result() As String
		Get
			Return ResourceManager.GetString("Normal classification result", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property not_classified() As String
		Get
			Return ResourceManager.GetString("not classified", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property Pg_() As String
		Get
			Return ResourceManager.GetString("Pg.", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property The_subtree_classification_rule_was_applied_to_this_class() As String
		Get
			Return ResourceManager.GetString("The subtree classification rule was applied to this class", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property This_class_represents_competing_children() As String
		Get
			Return ResourceManager.GetString("This class represents competing children", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property This_class_was_excluded_because_of_an_excluded_parent_class() As String
		Get
			Return ResourceManager.GetString("This class was excluded because of an excluded parent class", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property This_class_was_excluded_because_of_local_instructions() As String
		Get
			Return ResourceManager.GetString("This class was excluded because of local instructions", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property This_class_was_overrules_by_a_child_class() As String
		Get
			Return ResourceManager.GetString("This class was overrules by a child class", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property This_is_the_default_classification_result() As String
		Get
			Return ResourceManager.GetString("This is the default classification result", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property This_is_the_final_classification_result() As String
		Get
			Return ResourceManager.GetString("This is the final classification result", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property with_reclassification_from_script() As String
		Get
			Return ResourceManager.GetString("with reclassification from script", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property with_the_parent_represents_competing_children_rule() As String
		Get
			Return ResourceManager.GetString("with the parent represents competing children rule", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property with_the_redirection_rule() As String
		Get
			Return ResourceManager.GetString("with the redirection rule", resourceCulture)
		End Get
	End Property
	
	Friend ReadOnly Property with_the_subtree_classification_rule() As String
		Get
			Return ResourceManager.GetString("with the subtree classification rule", resourceCulture)
		End Get
	End Property
End Module
