Option Strict Off
Option Explicit On

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class dlgConflictResolution_lng
	
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	Friend Sub New()
		MyBase.New()
	End Sub
	
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgConflictResolution_lng", GetType(dlgConflictResolution_lng).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set(ByVal value As Global.System.Globalization.CultureInfo)
			resourceCulture = value
		End Set
	End Property
	
	Friend Shared ReadOnly Property _Default_() As String
		Get
			Return ResourceManager.GetString("<Default>", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BUTTON_Close() As String
		Get
			Return ResourceManager.GetString("BUTTON_Close", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BUTTON_DeleteBoth() As String
		Get
			Return ResourceManager.GetString("BUTTON_DeleteBoth", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BUTTON_DeleteLeft() As String
		Get
			Return ResourceManager.GetString("BUTTON_DeleteLeft", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BUTTON_DeleteRight() As String
		Get
			Return ResourceManager.GetString("BUTTON_DeleteRight", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BUTTON_NextPage() As String
		Get
			Return ResourceManager.GetString("BUTTON_NextPage", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BUTTON_PreviousPage() As String
		Get
			Return ResourceManager.GetString("BUTTON_PreviousPage", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BUTTON_UntrainBoth() As String
		Get
			Return ResourceManager.GetString("BUTTON_UntrainBoth", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BUTTON_UntrainLeft() As String
		Get
			Return ResourceManager.GetString("BUTTON_UntrainLeft", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property BUTTON_UntrainRight() As String
		Get
			Return ResourceManager.GetString("BUTTON_UntrainRight", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property CAPTION_ReallyDeleteDoc() As String
		Get
			Return ResourceManager.GetString("CAPTION_ReallyDeleteDoc", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property CAPTION_ReallyDeleteField() As String
		Get
			Return ResourceManager.GetString("CAPTION_ReallyDeleteField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property CAPTION_ReallyDeleteNo() As String
		Get
			Return ResourceManager.GetString("CAPTION_ReallyDeleteNo", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property CAPTION_ReallyDeleteYes() As String
		Get
			Return ResourceManager.GetString("CAPTION_ReallyDeleteYes", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Conflict() As String
		Get
			Return ResourceManager.GetString("Conflict", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Conflicted_() As String
		Get
			Return ResourceManager.GetString("Conflicted:", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property conflictsResolved() As String
		Get
			Return ResourceManager.GetString("conflictsResolved", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ConflictUnresolvable() As String
		Get
			Return ResourceManager.GetString("ConflictUnresolvable", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Could_not_delete_file() As String
		Get
			Return ResourceManager.GetString("Could_not_delete_file", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property DialogTitle() As String
		Get
			Return ResourceManager.GetString("DialogTitle", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Done() As String
		Get
			Return ResourceManager.GetString("Done", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FileNotFoundPleaseRetrain() As String
		Get
			Return ResourceManager.GetString("FileNotFoundPleaseRetrain", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FixChangedFieldNames() As String
		Get
			Return ResourceManager.GetString("FixChangedFieldNames", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FixChangedFieldNames_Done() As String
		Get
			Return ResourceManager.GetString("FixChangedFieldNames_Done", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ForClass() As String
		Get
			Return ResourceManager.GetString("ForClass", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property HideViewersBecauseFieldNotFound() As String
		Get
			Return ResourceManager.GetString("HideViewersBecauseFieldNotFound", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property HideViewersBecauseInconsistentConflict() As String
		Get
			Return ResourceManager.GetString("HideViewersBecauseInconsistentConflict", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property HideViewersBecauseResolvedByDeletion() As String
		Get
			Return ResourceManager.GetString("HideViewersBecauseResolvedByDeletion", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property HideViewersBecauseResolvedIndirectly() As String
		Get
			Return ResourceManager.GetString("HideViewersBecauseResolvedIndirectly", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property InconsistentTrainingData() As String
		Get
			Return ResourceManager.GetString("InconsistentTrainingData", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property MESSAGE_ReallyDeleteBothDocuments() As String
		Get
			Return ResourceManager.GetString("MESSAGE_ReallyDeleteBothDocuments", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property MESSAGE_ReallyDeleteBothField() As String
		Get
			Return ResourceManager.GetString("MESSAGE_ReallyDeleteBothField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property MESSAGE_ReallyDeleteDoc() As String
		Get
			Return ResourceManager.GetString("MESSAGE_ReallyDeleteDoc", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property MESSAGE_ReallyDeleteField() As String
		Get
			Return ResourceManager.GetString("MESSAGE_ReallyDeleteField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property NoConflictsFound() As String
		Get
			Return ResourceManager.GetString("NoConflictsFound", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Page() As String
		Get
			Return ResourceManager.GetString("Page", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property RemainingConflictCount1() As String
		Get
			Return ResourceManager.GetString("RemainingConflictCount1", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property RemainingConflictCountM() As String
		Get
			Return ResourceManager.GetString("RemainingConflictCountM", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ResolvedConflictCount1() As String
		Get
			Return ResourceManager.GetString("ResolvedConflictCount1", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ResolvedConflictCountM() As String
		Get
			Return ResourceManager.GetString("ResolvedConflictCountM", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ResolvedConflictStatistic() As String
		Get
			Return ResourceManager.GetString("ResolvedConflictStatistic", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_BestFit() As String
		Get
			Return ResourceManager.GetString("TOOL_BestFit", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_Help() As String
		Get
			Return ResourceManager.GetString("TOOL_Help", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_MoveToNextConflict() As String
		Get
			Return ResourceManager.GetString("TOOL_MoveToNextConflict", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_MoveToPreviousConflict() As String
		Get
			Return ResourceManager.GetString("TOOL_MoveToPreviousConflict", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_NextConflict() As String
		Get
			Return ResourceManager.GetString("TOOL_NextConflict", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_PreviousConflict() As String
		Get
			Return ResourceManager.GetString("TOOL_PreviousConflict", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_ShowAllFields() As String
		Get
			Return ResourceManager.GetString("TOOL_ShowAllFields", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_SyncZoom() As String
		Get
			Return ResourceManager.GetString("TOOL_SyncZoom", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_ZoomIn() As String
		Get
			Return ResourceManager.GetString("TOOL_ZoomIn", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_ZoomOut() As String
		Get
			Return ResourceManager.GetString("TOOL_ZoomOut", resourceCulture)
		End Get
	End Property
End Class
