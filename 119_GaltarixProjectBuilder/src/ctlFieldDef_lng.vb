' Strongly typed access to the localized strings of the field definition control. Each shared
' property reads the resource entry whose key matches the property name. It uses a ResourceManager
' that is created on first use, plus the culture held in resourceCulture. While that culture is
' Nothing, lookups use the current thread's UI culture.
Option Strict Off
Option Explicit On

''' <summary>
''' Has only shared members and a Friend constructor; callers reach the strings through the class
''' name and never need an instance.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlFieldDef_lng
	
	''' <summary>
	''' Each getter here calls ResourceManager.GetString with its own key. If the key is not in the
	''' resources for the chosen culture or its fallbacks, the result is Nothing rather than an
	''' exception.
	''' </summary>
	Friend Shared ReadOnly Property CannotDisplayLocatorDialog() As String
		Get
			Return ResourceManager.GetString("CannotDisplayLocatorDialog", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property CannotEditMixedFields() As String
		Get
			Return ResourceManager.GetString("CannotEditMixedFields", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property CannotEditMultipleTableFields() As String
		Get
			Return ResourceManager.GetString("CannotEditMultipleTableFields", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property CannotExport() As String
		Get
			Return ResourceManager.GetString("CannotExport", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ChangeFieldType() As String
		Get
			Return ResourceManager.GetString("ChangeFieldType", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ClassificationResult() As String
		Get
			Return ResourceManager.GetString("ClassificationResult", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ColorNotSupported() As String
		Get
			Return ResourceManager.GetString("ColorNotSupported", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Comment() As String
		Get
			Return ResourceManager.GetString("Comment", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property CreateInstanceFailed() As String
		Get
			Return ResourceManager.GetString("CreateInstanceFailed", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' Default0 and Default1 are separate keys, each resolved on its own like the other properties.
	''' </summary>
	Friend Shared ReadOnly Property Default0() As String
		Get
			Return ResourceManager.GetString("Default0", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Default1() As String
		Get
			Return ResourceManager.GetString("Default1", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property DefinedInProject() As String
		Get
			Return ResourceManager.GetString("DefinedInProject", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property DefinitionClass() As String
		Get
			Return ResourceManager.GetString("DefinitionClass", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property DeleteSelectedField() As String
		Get
			Return ResourceManager.GetString("DeleteSelectedField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property DeleteSelectedLocator() As String
		Get
			Return ResourceManager.GetString("DeleteSelectedLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property DeleteSelectedLocatorOverwritten() As String
		Get
			Return ResourceManager.GetString("DeleteSelectedLocatorOverwritten", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ErrorInvalidLocatorItem() As String
		Get
			Return ResourceManager.GetString("ErrorInvalidLocatorItem", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ExportLocatorDefinition() As String
		Get
			Return ResourceManager.GetString("ExportLocatorDefinition", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Field() As String
		Get
			Return ResourceManager.GetString("Field", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FieldDesign() As String
		Get
			Return ResourceManager.GetString("FieldDesign", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FieldDesignFor() As String
		Get
			Return ResourceManager.GetString("FieldDesignFor", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FieldDesignForProject() As String
		Get
			Return ResourceManager.GetString("FieldDesignForProject", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FieldExistsInSubclass() As String
		Get
			Return ResourceManager.GetString("FieldExistsInSubclass", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FieldHasNoLocator() As String
		Get
			Return ResourceManager.GetString("FieldHasNoLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FieldName() As String
		Get
			Return ResourceManager.GetString("FieldName", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FieldNameReserved() As String
		Get
			Return ResourceManager.GetString("FieldNameReserved", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FieldUsesDef() As String
		Get
			Return ResourceManager.GetString("FieldUsesDef", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FieldUsesLocator() As String
		Get
			Return ResourceManager.GetString("FieldUsesLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FirstFieldOnProjectLevel() As String
		Get
			Return ResourceManager.GetString("FirstFieldOnProjectLevel", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property FirstLocatorOnProjectLevel() As String
		Get
			Return ResourceManager.GetString("FirstLocatorOnProjectLevel", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property GetTypeFailed() As String
		Get
			Return ResourceManager.GetString("GetTypeFailed", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ImportLocatorMethod() As String
		Get
			Return ResourceManager.GetString("ImportLocatorMethod", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ImportNewLocator() As String
		Get
			Return ResourceManager.GetString("ImportNewLocator", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' The four Inherited keys are separate entries, read independently of one another.
	''' </summary>
	Friend Shared ReadOnly Property Inherited() As String
		Get
			Return ResourceManager.GetString("Inherited", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property InheritedAssign() As String
		Get
			Return ResourceManager.GetString("InheritedAssign", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property InheritedDefault() As String
		Get
			Return ResourceManager.GetString("InheritedDefault", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property InheritedNone() As String
		Get
			Return ResourceManager.GetString("InheritedNone", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property InterfaceNotSupported() As String
		Get
			Return ResourceManager.GetString("InterfaceNotSupported", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property LoadFailed() As String
		Get
			Return ResourceManager.GetString("LoadFailed", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Locator() As String
		Get
			Return ResourceManager.GetString("Locator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property LocatorMethod() As String
		Get
			Return ResourceManager.GetString("LocatorMethod", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property LocatorName() As String
		Get
			Return ResourceManager.GetString("LocatorName", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property LocatorName_Script() As String
		Get
			Return ResourceManager.GetString("LocatorName_Script", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property LocFilter() As String
		Get
			Return ResourceManager.GetString("LocFilter", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' LocIsUsedBy1Field and LocIsUsedByNFields are distinct entries, so each can be translated on
	''' its own.
	''' </summary>
	Friend Shared ReadOnly Property LocIsUsedBy1Field() As String
		Get
			Return ResourceManager.GetString("LocIsUsedBy1Field", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property LocIsUsedByNFields() As String
		Get
			Return ResourceManager.GetString("LocIsUsedByNFields", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property LocNotUsed() As String
		Get
			Return ResourceManager.GetString("LocNotUsed", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property LocScript() As String
		Get
			Return ResourceManager.GetString("LocScript", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ModifyProjectField() As String
		Get
			Return ResourceManager.GetString("ModifyProjectField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ModifyProjectLocator() As String
		Get
			Return ResourceManager.GetString("ModifyProjectLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property NoLocatorMethod() As String
		Get
			Return ResourceManager.GetString("NoLocatorMethod", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property None() As String
		Get
			Return ResourceManager.GetString("None", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property NoParentHasMethod() As String
		Get
			Return ResourceManager.GetString("NoParentHasMethod", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' ResourceManager matches keys case-sensitively by default, so the resource entry must be
	''' named exactly "one" in lower case.
	''' </summary>
	Friend Shared ReadOnly Property one() As String
		Get
			Return ResourceManager.GetString("one", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Replace() As String
		Get
			Return ResourceManager.GetString("Replace", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property Thresholds() As String
		Get
			Return ResourceManager.GetString("Thresholds", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TIFFsLoaded() As String
		Get
			Return ResourceManager.GetString("TIFFsLoaded", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' The TOOL_ entries share a key prefix but are plain strings, read like every other property.
	''' </summary>
	Friend Shared ReadOnly Property TOOL_AddField() As String
		Get
			Return ResourceManager.GetString("TOOL_AddField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_AddLocator() As String
		Get
			Return ResourceManager.GetString("TOOL_AddLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_AssignLocator() As String
		Get
			Return ResourceManager.GetString("TOOL_AssignLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_CopyLocator() As String
		Get
			Return ResourceManager.GetString("TOOL_CopyLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_DeleteField() As String
		Get
			Return ResourceManager.GetString("TOOL_DeleteField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_ExportLocator() As String
		Get
			Return ResourceManager.GetString("TOOL_ExportLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_FieldInfo() As String
		Get
			Return ResourceManager.GetString("TOOL_FieldInfo", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_FieldProperties() As String
		Get
			Return ResourceManager.GetString("TOOL_FieldProperties", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_FieldType() As String
		Get
			Return ResourceManager.GetString("TOOL_FieldType", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_GroupField() As String
		Get
			Return ResourceManager.GetString("TOOL_GroupField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_ImportLocator() As String
		Get
			Return ResourceManager.GetString("TOOL_ImportLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_ImportNewLocator() As String
		Get
			Return ResourceManager.GetString("TOOL_ImportNewLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_LocatorInfo() As String
		Get
			Return ResourceManager.GetString("TOOL_LocatorInfo", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_LocatorProperties() As String
		Get
			Return ResourceManager.GetString("TOOL_LocatorProperties", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_MoveFieldDown() As String
		Get
			Return ResourceManager.GetString("TOOL_MoveFieldDown", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_MoveFieldUp() As String
		Get
			Return ResourceManager.GetString("TOOL_MoveFieldUp", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_MoveLocatorDown() As String
		Get
			Return ResourceManager.GetString("TOOL_MoveLocatorDown", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_MoveLocatorUp() As String
		Get
			Return ResourceManager.GetString("TOOL_MoveLocatorUp", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_RemoveLocator() As String
		Get
			Return ResourceManager.GetString("TOOL_RemoveLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_RenameField() As String
		Get
			Return ResourceManager.GetString("TOOL_RenameField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_RenameLocator() As String
		Get
			Return ResourceManager.GetString("TOOL_RenameLocator", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_SimpleField() As String
		Get
			Return ResourceManager.GetString("TOOL_SimpleField", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property TOOL_TableField() As String
		Get
			Return ResourceManager.GetString("TOOL_TableField", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' The last of the string properties, resolved in the same way as the rest.
	''' </summary>
	Friend Shared ReadOnly Property UseZoneLocator() As String
		Get
			Return ResourceManager.GetString("UseZoneLocator", resourceCulture)
		End Get
	End Property
	
	''' <summary>
	''' Holds the single ResourceManager once the ResourceManager property has first been read; it
	''' stays Nothing until then.
	''' </summary>
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	''' <summary>
	''' Nothing by default, so lookups use the current UI culture; it changes only through the
	''' Culture setter.
	''' </summary>
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	''' <summary>
	''' Friend visibility means nothing outside the assembly can create an instance.
	''' </summary>
	Friend Sub New()
		MyBase.New
	End Sub
	
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			' The manager is built on the first read and reused after that. Two threads reading it
			' for the first time at once could each build one; the last assignment is the one
			' kept.
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				' The base name must match the name of the embedded resources in this assembly. If
				' it does not, GetString throws MissingManifestResourceException instead of
				' returning a string.
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlFieldDef_lng", GetType(ctlFieldDef_lng).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	''' <summary>
	''' Setting a culture here affects every property of this class from then on, because all of
	''' them pass resourceCulture to GetString.
	''' </summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set
			' Assigning Nothing returns lookups to the current UI culture.
			resourceCulture = value
		End Set
	End Property
End Class
