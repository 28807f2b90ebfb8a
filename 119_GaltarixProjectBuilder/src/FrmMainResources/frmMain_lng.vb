' Serves the main form's localized texts as read-only module properties, each of which looks up
' one fixed key in an embedded resource set and returns the string found. Every property first
' reads ResourceManager, which builds the single shared manager on first use, so no setup call has
' to come before any text is read. Each lookup passes the module-wide Culture value, and when that
' is Nothing the calling thread's CurrentUICulture picks the translation. Nothing is cached on
' this side, so a change to Culture or to the thread's UI culture shows on the very next read.
Namespace FrmMainResources
''' <summary>
''' StronglyTypedResourceBuilder regenerates this file from the matching .resx, so hand edits here
''' are lost. Add or rename entries in the .resx instead. DebuggerNonUserCode makes the debugger
''' step over these members when Just My Code is on.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module frmMain_lng

    ''' <summary>
    ''' Stays Nothing until the first read of ResourceManager and is then reused by every property
    ''' below. Being a module field, it is shared by all callers and threads.
    ''' </summary>
    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Stays Nothing unless Culture is set. With Nothing, each GetString call resolves against the
    ''' calling thread's CurrentUICulture, so two threads with different UI cultures can get
    ''' different texts from the same property.
    ''' </summary>
    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' Creation is lazy and takes no lock. If two threads arrive here together, each may
            ' build a manager and the later assignment is kept. Both are built from the same base
            ' name and assembly.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must equal the manifest name of the embedded neutral .resources,
                ' without the culture or extension. It does not follow the enclosing namespace, so
                ' moving this module to another namespace leaves it unchanged. Renaming or moving
                ' the .resx changes the manifest name, and this string must change with it. If no
                ' neutral resources exist under this name, the first lookup throws
                ' MissingManifestResourceException rather than returning Nothing.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.frmMain_lng", GetType(frmMain_lng).Assembly)
                ' The field is assigned only after the constructor has returned, so a concurrent
                ' reader sees either Nothing or a complete manager, never a partly built one.
                resourceMan = temp
            End If
            ' After a race through the creation branch, a thread may return a manager other than
            ' the one the field finally keeps, because it returns whatever the field holds at this
            ' moment. Every such manager answers lookups the same way, so comparing
            ' ResourceManager references from different calls does not tell whether the texts
            ' differ.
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
            ' Returns only what was last set here. It does not report the thread's culture when
            ' nothing was set.
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            ' This is one value for the whole module and every thread, not per thread. It takes
            ' effect on the next property read, because no text below is cached. Setting Nothing
            ' restores lookup by each thread's CurrentUICulture.
            resourceCulture = value
        End Set
    End Property

    ''' <summary>
    ''' Every property below repeats the same lookup under its own key. The key is passed exactly as
    ''' written and is matched case-sensitively, so the property name and the .resx name must stay
    ''' identical. For a culture without the key, the manager falls back through parent cultures to
    ''' the neutral resources. If the neutral resources lack it too, the property returns Nothing,
    ''' not an empty string.
    ''' </summary>
    Friend ReadOnly Property CAPTION_AutoSaveProject() As String
        Get
            ' The text is fetched again on each read. A caller that stores it keeps the culture
            ' that was active at that moment.
            Return ResourceManager.GetString("CAPTION_AutoSaveProject", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The getter reads ResourceManager before every lookup, so whichever property is read first in
    ''' the process pays for creating the manager. No property here needs another one to have been
    ''' read earlier, and the order in which callers read them does not matter.
    ''' </summary>
    Friend ReadOnly Property CAPTION_ClassifyLearnSet() As String
        Get
            ' GetString loads the resource set for a culture on the first request in that culture
            ' and keeps it. The first text read in a new culture therefore costs a probe for that
            ' culture's satellite assembly, and later reads in the same culture are answered from
            ' memory.
            Return ResourceManager.GetString("CAPTION_ClassifyLearnSet", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The only inputs to this lookup are the literal key and the module's resourceCulture field,
    ''' so the result depends on nothing the caller passes. Two reads with no change to Culture or
    ''' to the thread's UI culture between them return the same text.
    ''' </summary>
    Friend ReadOnly Property CAPTION_ClassifyRefSet() As String
        Get
            ' Worked example of the fallback: with Culture set to de-AT, the manager tries the
            ' de-AT satellite, then de, then the neutral set. If only de holds this key, the de
            ' text is returned. If the key is in none of the three, the result is Nothing.
            Return ResourceManager.GetString("CAPTION_ClassifyRefSet", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Satellite resources are searched for beside the assembly that holds this module, in a
    ''' subfolder named after the culture, such as de for German, under the assembly's name followed
    ''' by .resources.dll. A translation placed anywhere else is not found, and the neutral text is
    ''' shown instead.
    ''' </summary>
    Friend ReadOnly Property CAPTION_ExtractingFolders() As String
        Get
            ' GetString throws InvalidOperationException when the entry under this key holds
            ' something other than a string, for example after the .resx entry is changed to
            ' another resource type. The getter does not catch it, so the exception reaches
            ' whoever read the property.
            Return ResourceManager.GetString("CAPTION_ExtractingFolders", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' These are properties, not constants, so their values cannot appear where Visual Basic needs
    ''' a constant expression, such as a Const declaration, an attribute argument or the default of
    ''' an Optional parameter. Code that needs a localized value there must read the property at run
    ''' time instead.
    ''' </summary>
    Friend ReadOnly Property CAPTION_LoadProject() As String
        Get
            Return ResourceManager.GetString("CAPTION_LoadProject", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Friend limits every member of this module to code in the same assembly. Code in another
    ''' assembly can call these properties only if this assembly grants it access to its Friend
    ''' members.
    ''' </summary>
    Friend ReadOnly Property CAPTION_PerformingExtractionTraining() As String
        Get
            ' HideModuleName lets callers write CAPTION_PerformingOCR without the module name. If
            ' another module in scope exposes a member with the same name, the bare use becomes
            ' ambiguous and has to be written as frmMain_lng.CAPTION_PerformingOCR.
            Return ResourceManager.GetString("CAPTION_PerformingExtractionTraining", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property CAPTION_PerformingOCR() As String
        Get
            ' resourceCulture already holds a CultureInfo when it reaches this call. A culture
            ' name that does not exist fails where the caller builds the CultureInfo, before
            ' Culture is set, so no lookup here ever parses a culture name.
            Return ResourceManager.GetString("CAPTION_PerformingOCR", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property CAPTION_PerformingTraining() As String
        Get
            ' The stored value is returned exactly as it is, with no trimming. Leading or trailing
            ' spaces and line breaks in the .resx entry reach the caller unchanged, which matters
            ' when this text is joined with other text or measured for layout.
            Return ResourceManager.GetString("CAPTION_PerformingTraining", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' With Culture set to CultureInfo.InvariantCulture, this lookup goes straight to the neutral
    ''' resources, because the invariant culture is the root of every fallback chain and has no
    ''' parent to try after it.
    ''' </summary>
    Friend ReadOnly Property CAPTION_PreparingDocuments() As String
        Get
            ' If the assembly carries NeutralResourcesLanguageAttribute, a request in that
            ' language is answered from the embedded neutral set without probing for a satellite.
            ' A satellite built for the neutral language would then not be consulted.
            Return ResourceManager.GetString("CAPTION_PreparingDocuments", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The getter takes no lock of its own. GetString on the shared manager may be called from
    ''' several threads at once, so worker threads can read these texts while the UI thread does the
    ''' same.
    ''' </summary>
    Friend ReadOnly Property CAPTION_ProcessingDocuments() As String
        Get
            Return ResourceManager.GetString("CAPTION_ProcessingDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property CAPTION_Readonly() As String
        Get
            ' This key is written Readonly with a lower-case o, while WARNING_ReadOnly uses an
            ' upper-case O. Each key must keep its own casing in every .resx file, even though the
            ' two casings look alike.
            Return ResourceManager.GetString("CAPTION_Readonly", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property CAPTION_ResolveConflicts() As String
        Get
            Return ResourceManager.GetString("CAPTION_ResolveConflicts", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property CAPTION_SaveProject() As String
        Get
            Return ResourceManager.GetString("CAPTION_SaveProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property CAPTION_SaveProjectAs() As String
        Get
            Return ResourceManager.GetString("CAPTION_SaveProjectAs", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property CAPTION_SelectProjectFolder() As String
        Get
            ' When Culture is Nothing, a read on a background thread uses that thread's
            ' CurrentUICulture. If only the UI thread's culture was changed, a text read on the
            ' worker can come back in a different language from the one the form shows.
            Return ResourceManager.GetString("CAPTION_SelectProjectFolder", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Header texts for list columns. Each read does a fresh resource lookup, so headers set once
    ''' at startup do not follow a later Culture change unless they are reassigned.
    ''' </summary>
    Friend ReadOnly Property COLUMNHEADER_ClassID() As String
        Get
            ' Once Culture holds a value, every lookup here uses it and ignores the calling
            ' thread's CurrentUICulture. Changing the thread's UI culture then has no effect on
            ' these properties until Culture is set back to Nothing.
            Return ResourceManager.GetString("COLUMNHEADER_ClassID", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_DefinedFields() As String
        Get
            Return ResourceManager.GetString("COLUMNHEADER_DefinedFields", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_FieldCount() As String
        Get
            ' The neutral texts are embedded in the assembly when it is built, so changing a value
            ' in the neutral .resx shows only after a rebuild. Editing the .resx alone changes
            ' nothing in a running or already built program.
            Return ResourceManager.GetString("COLUMNHEADER_FieldCount", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_FolderClasses() As String
        Get
            Return ResourceManager.GetString("COLUMNHEADER_FolderClasses", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_HeaderInvoice() As String
        Get
            ' COLUMNHEADER_HeaderInvoice, COLUMNHEADER_HeaderProject and
            ' COLUMNHEADER_HeaderTemplate share a prefix only in their names. Each is looked up on
            ' its own, and nothing in this module selects among them.
            Return ResourceManager.GetString("COLUMNHEADER_HeaderInvoice", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_HeaderProject() As String
        Get
            Return ResourceManager.GetString("COLUMNHEADER_HeaderProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_HeaderTemplate() As String
        Get
            Return ResourceManager.GetString("COLUMNHEADER_HeaderTemplate", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_LearnDocs() As String
        Get
            Return ResourceManager.GetString("COLUMNHEADER_LearnDocs", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_ProjectStructure() As String
        Get
            Return ResourceManager.GetString("COLUMNHEADER_ProjectStructure", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_Script() As String
        Get
            Return ResourceManager.GetString("COLUMNHEADER_Script", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property COLUMNHEADER_ValForm() As String
        Get
            Return ResourceManager.GetString("COLUMNHEADER_ValForm", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The keys in this module keep their .resx spelling and casing, which is mixed (ERROR_,
    ''' Error_, Error). Every translation must use the same casing, or the lookup for that culture
    ''' falls back to the neutral text.
    ''' </summary>
    Friend ReadOnly Property ERROR_BatchNotValid() As String
        Get
            ' If a caller passes this text to String.Format as the format and the key is missing
            ' from every resource set, the Nothing format makes String.Format throw
            ' ArgumentNullException instead of showing an empty message.
            Return ResourceManager.GetString("ERROR_BatchNotValid", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The key's casing differs from its neighbours and is passed as written. Satellite .resx files
    ''' must use this exact casing.
    ''' </summary>
    Friend ReadOnly Property Error_CheckingViews() As String
        Get
            ' Visual Basic names are not case-sensitive, so a key that differed from another key
            ' only in letter case could not get a property of its own in this module, although the
            ' resource file itself can hold both.
            Return ResourceManager.GetString("Error_CheckingViews", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_DirWriteProtected() As String
        Get
            ' The & operator treats a Nothing result as an empty string, so a missing key in a
            ' concatenated message only makes the message shorter and raises no error. The gap
            ' shows up only where a call rejects Nothing.
            Return ResourceManager.GetString("ERROR_DirWriteProtected", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_DisplayDocument() As String
        Get
            Return ResourceManager.GetString("ERROR_DisplayDocument", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_FolderDoesNotExist() As String
        Get
            Return ResourceManager.GetString("ERROR_FolderDoesNotExist", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_FolderDoesntExistAnymore() As String
        Get
            Return ResourceManager.GetString("ERROR_FolderDoesntExistAnymore", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_FolderFileDoesntExistAnymore() As String
        Get
            Return ResourceManager.GetString("ERROR_FolderFileDoesntExistAnymore", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_IllegalDirName() As String
        Get
            Return ResourceManager.GetString("ERROR_IllegalDirName", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_InconsistentViewSettings() As String
        Get
            Return ResourceManager.GetString("ERROR_InconsistentViewSettings", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' ERROR_LevelMismatch and ERROR_LevelMismatch2 are separate keys with separate texts. Each
    ''' needs its own entry in every translation.
    ''' </summary>
    Friend ReadOnly Property ERROR_LevelMismatch() As String
        Get
            Return ResourceManager.GetString("ERROR_LevelMismatch", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_LevelMismatch2() As String
        Get
            Return ResourceManager.GetString("ERROR_LevelMismatch2", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_LicenseInvalid() As String
        Get
            ' The license texts here are wording only. No license state is read, stored or checked
            ' in this module, and the returned text does not depend on any license.
            Return ResourceManager.GetString("ERROR_LicenseInvalid", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_LicExpired() As String
        Get
            Return ResourceManager.GetString("ERROR_LicExpired", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_MicrosoftScriptingRuntime() As String
        Get
            Return ResourceManager.GetString("ERROR_MicrosoftScriptingRuntime", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_MissingFieldsInXDoc() As String
        Get
            Return ResourceManager.GetString("ERROR_MissingFieldsInXDoc", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_NoValidTrainingset() As String
        Get
            Return ResourceManager.GetString("ERROR_NoValidTrainingset", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_SaveError() As String
        Get
            ' An error text read inside an exception handler performs another lookup there. If the
            ' neutral resources themselves cannot be found, that lookup throws
            ' MissingManifestResourceException from inside the handler, which replaces the error
            ' being reported.
            Return ResourceManager.GetString("ERROR_SaveError", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_Saving() As String
        Get
            Return ResourceManager.GetString("ERROR_Saving", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_SepFailed() As String
        Get
            Return ResourceManager.GetString("ERROR_SepFailed", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property ERROR_Start() As String
        Get
            Return ResourceManager.GetString("ERROR_Start", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The properties are ordered alphabetically by key, ignoring case, which puts
    ''' ERROR_XFolderDoesNotExist before ErrorNoXRootFolderLoaded. The order has no effect on
    ''' lookup.
    ''' </summary>
    Friend ReadOnly Property ERROR_XFolderDoesNotExist() As String
        Get
            Return ResourceManager.GetString("ERROR_XFolderDoesNotExist", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The key carries no underscore after Error. It is passed as written.
    ''' </summary>
    Friend ReadOnly Property ErrorNoXRootFolderLoaded() As String
        Get
            Return ResourceManager.GetString("ErrorNoXRootFolderLoaded", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' If this text is assigned to a FileDialog.Filter, every translation must keep the
    ''' description|pattern pairs separated by "|". An odd number of parts makes that assignment
    ''' throw ArgumentException.
    ''' </summary>
    Friend ReadOnly Property FILEFILTER_ProjectFilterString() As String
        Get
            ' Worked example: a filter with two entries has four parts joined by three |
            ' characters, a description, its pattern, a second description and its pattern. A
            ' translation that drops one | leaves three parts, and assigning it to the filter
            ' fails.
            Return ResourceManager.GetString("FILEFILTER_ProjectFilterString", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Menu keys here have no underscore prefix, unlike the other groups. They are passed as
    ''' written.
    ''' </summary>
    Friend ReadOnly Property MenuCopy() As String
        Get
            Return ResourceManager.GetString("MenuCopy", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MenuCopyFromClass() As String
        Get
            Return ResourceManager.GetString("MenuCopyFromClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MenuCopyFromInstance() As String
        Get
            Return ResourceManager.GetString("MenuCopyFromInstance", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' MESSAGE_0BestClasses, MESSAGE_1BestClass and MESSAGE_2BestClasses are three independent
    ''' keys. The digits are part of the names, and a text for one count is never derived from
    ''' another.
    ''' </summary>
    Friend ReadOnly Property MESSAGE_0BestClasses() As String
        Get
            Return ResourceManager.GetString("MESSAGE_0BestClasses", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_1BestClass() As String
        Get
            Return ResourceManager.GetString("MESSAGE_1BestClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_2BestClasses() As String
        Get
            Return ResourceManager.GetString("MESSAGE_2BestClasses", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_AddImgCls() As String
        Get
            Return ResourceManager.GetString("MESSAGE_AddImgCls", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_AddInstr() As String
        Get
            Return ResourceManager.GetString("MESSAGE_AddInstr", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_AddTextCls() As String
        Get
            Return ResourceManager.GetString("MESSAGE_AddTextCls", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_AddTextToClass() As String
        Get
            Return ResourceManager.GetString("MESSAGE_AddTextToClass", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' If a message text holds composite-format placeholders such as {0}, every translation must
    ''' keep the same indices. A missing index only leaves an argument unused, but an extra one
    ''' makes String.Format throw FormatException.
    ''' </summary>
    Friend ReadOnly Property MESSAGE_CancelDocTraining() As String
        Get
            Return ResourceManager.GetString("MESSAGE_CancelDocTraining", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_ClassDeleted() As String
        Get
            Return ResourceManager.GetString("MESSAGE_ClassDeleted", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_CleaningUpConflicts() As String
        Get
            Return ResourceManager.GetString("MESSAGE_CleaningUpConflicts", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_ClearValidationForm() As String
        Get
            Return ResourceManager.GetString("MESSAGE_ClearValidationForm", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_ClearValidationFormInstance() As String
        Get
            Return ResourceManager.GetString("MESSAGE_ClearValidationFormInstance", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_ConvertOldProject() As String
        Get
            Return ResourceManager.GetString("MESSAGE_ConvertOldProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_DeleteClass() As String
        Get
            Return ResourceManager.GetString("MESSAGE_DeleteClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_DeleteFolder() As String
        Get
            ' Worked example: if the neutral text holds {0} and a translation holds {0} and {1},
            ' formatting it with one argument throws FormatException in that culture only. A
            ' translation that drops {0} formats without error but shows no inserted value.
            Return ResourceManager.GetString("MESSAGE_DeleteFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_DeleteFolderWithChildren() As String
        Get
            Return ResourceManager.GetString("MESSAGE_DeleteFolderWithChildren", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_DeleteValForm() As String
        Get
            Return ResourceManager.GetString("MESSAGE_DeleteValForm", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_DeleteValPanel() As String
        Get
            Return ResourceManager.GetString("MESSAGE_DeleteValPanel", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_Loading() As String
        Get
            Return ResourceManager.GetString("MESSAGE_Loading", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_Move() As String
        Get
            Return ResourceManager.GetString("MESSAGE_Move", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The three MustSaveBecause keys are looked up separately. A culture may translate some and
    ''' fall back to the neutral text for the others.
    ''' </summary>
    Friend ReadOnly Property MESSAGE_MustSaveBecauseDelete() As String
        Get
            Return ResourceManager.GetString("MESSAGE_MustSaveBecauseDelete", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_MustSaveBecauseMove() As String
        Get
            Return ResourceManager.GetString("MESSAGE_MustSaveBecauseMove", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_MustSaveBecauseRename() As String
        Get
            Return ResourceManager.GetString("MESSAGE_MustSaveBecauseRename", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_NameDifferent() As String
        Get
            Return ResourceManager.GetString("MESSAGE_NameDifferent", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_NewProjectName() As String
        Get
            Return ResourceManager.GetString("MESSAGE_NewProjectName", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_NoZoneLocsToUpgrade() As String
        Get
            Return ResourceManager.GetString("MESSAGE_NoZoneLocsToUpgrade", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_OCRRequired() As String
        Get
            Return ResourceManager.GetString("MESSAGE_OCRRequired", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_OCRSelectedTestSet() As String
        Get
            Return ResourceManager.GetString("MESSAGE_OCRSelectedTestSet", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_OldLLC() As String
        Get
            Return ResourceManager.GetString("MESSAGE_OldLLC", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_OpenFolderWithReferenceSet_Hierarchical() As String
        Get
            ' These properties take no arguments, so choosing between the _Hierarchical and
            ' _NotHierarchical texts is up to the caller's own condition. Each text comes only
            ' from its own key, and neither is derived from the other.
            Return ResourceManager.GetString("MESSAGE_OpenFolderWithReferenceSet_Hierarchical", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_OpenFolderWithReferenceSet_NotHierarchical() As String
        Get
            Return ResourceManager.GetString("MESSAGE_OpenFolderWithReferenceSet_NotHierarchical", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_OverwriteOCR() As String
        Get
            Return ResourceManager.GetString("MESSAGE_OverwriteOCR", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Only the prompt text is fetched here. The property returns localized wording and holds no
    ''' password value.
    ''' </summary>
    Friend ReadOnly Property MESSAGE_Password() As String
        Get
            Return ResourceManager.GetString("MESSAGE_Password", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_PasswordNotEntered() As String
        Get
            Return ResourceManager.GetString("MESSAGE_PasswordNotEntered", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_PleaseStopScriptFirst() As String
        Get
            Return ResourceManager.GetString("MESSAGE_PleaseStopScriptFirst", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_PreparingConflicts() As String
        Get
            Return ResourceManager.GetString("MESSAGE_PreparingConflicts", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_PreparingDocument() As String
        Get
            Return ResourceManager.GetString("MESSAGE_PreparingDocument", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_ProjektOk() As String
        Get
            Return ResourceManager.GetString("MESSAGE_ProjektOk", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_ProjFileLocked() As String
        Get
            Return ResourceManager.GetString("MESSAGE_ProjFileLocked", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_SaveProject() As String
        Get
            Return ResourceManager.GetString("MESSAGE_SaveProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_SelectClass() As String
        Get
            Return ResourceManager.GetString("MESSAGE_SelectClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_SelectLLCFile() As String
        Get
            Return ResourceManager.GetString("MESSAGE_SelectLLCFile", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_WantRecursiveClassify() As String
        Get
            Return ResourceManager.GetString("MESSAGE_WantRecursiveClassify", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_WantRecursiveExtract() As String
        Get
            Return ResourceManager.GetString("MESSAGE_WantRecursiveExtract", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_WantRecursiveOCR() As String
        Get
            Return ResourceManager.GetString("MESSAGE_WantRecursiveOCR", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_WantRecursiveProcess() As String
        Get
            Return ResourceManager.GetString("MESSAGE_WantRecursiveProcess", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MESSAGE_YouMadeChanges() As String
        Get
            Return ResourceManager.GetString("MESSAGE_YouMadeChanges", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property MSG_SpaceForNoMorePages() As String
        Get
            ' MSG_ is a different prefix from MESSAGE_, so this key sorts apart from the other
            ' messages. A search of the .resx for MESSAGE_ does not find it.
            Return ResourceManager.GetString("MSG_SpaceForNoMorePages", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' These are display texts and change with the culture. Any name built from them and stored
    ''' later keeps the wording of the culture active when it was read.
    ''' </summary>
    Friend ReadOnly Property NAME_ContentCls() As String
        Get
            Return ResourceManager.GetString("NAME_ContentCls", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NAME_FolderClasses() As String
        Get
            Return ResourceManager.GetString("NAME_FolderClasses", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NAME_InstrCls() As String
        Get
            Return ResourceManager.GetString("NAME_InstrCls", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NAME_LayoutCls() As String
        Get
            Return ResourceManager.GetString("NAME_LayoutCls", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Each read returns the same base text. Making a default name unique must happen wherever it
    ''' is used, because nothing here appends a counter.
    ''' </summary>
    Friend ReadOnly Property NAME_NewClass() As String
        Get
            Return ResourceManager.GetString("NAME_NewClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NAME_NewFolder() As String
        Get
            ' If this text becomes a directory or file name, every translation must avoid
            ' characters that Windows does not allow in names, such as \ / : * ? " < > |, because
            ' nothing here filters or replaces them.
            Return ResourceManager.GetString("NAME_NewFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NAME_NewTemplate() As String
        Get
            Return ResourceManager.GetString("NAME_NewTemplate", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NAME_NotClassified() As String
        Get
            ' A caller that compares a text shown earlier with this property gets a match only
            ' while the culture is unchanged. After Culture changes, the stored text and the fresh
            ' lookup can differ although both mean the same entry.
            Return ResourceManager.GetString("NAME_NotClassified", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NAME_Project() As String
        Get
            ' NAME_Project and TOOL_Project are separate keys that happen to share a tail.
            ' Translating one leaves the other on its own fallback path, so the two can show in
            ' different languages at the same time.
            Return ResourceManager.GetString("NAME_Project", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property NAME_View() As String
        Get
            Return ResourceManager.GetString("NAME_View", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Status texts are fetched on every read, so progress messages shown during a long run use
    ''' whatever Culture holds at the moment each one is read.
    ''' </summary>
    Friend ReadOnly Property STATUS_ClassifyingFiles() As String
        Get
            Return ResourceManager.GetString("STATUS_ClassifyingFiles", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_ClassifyingMatrix() As String
        Get
            Return ResourceManager.GetString("STATUS_ClassifyingMatrix", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_ClassifyingXDocs() As String
        Get
            Return ResourceManager.GetString("STATUS_ClassifyingXDocs", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_ExtractingXDocs() As String
        Get
            Return ResourceManager.GetString("STATUS_ExtractingXDocs", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_ExtractingXFolders() As String
        Get
            Return ResourceManager.GetString("STATUS_ExtractingXFolders", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' STATUS_Files is a separate key from STATUS_LoadingFiles, STATUS_OCRFiles and
    ''' STATUS_TrainFiles. A translation must supply each one.
    ''' </summary>
    Friend ReadOnly Property STATUS_Files() As String
        Get
            Return ResourceManager.GetString("STATUS_Files", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_LoadingFiles() As String
        Get
            ' Each read repeats the lookup. A loop that shows a status text for every file can
            ' read the property once before the loop and reuse the local copy, as long as Culture
            ' is not expected to change during the loop.
            Return ResourceManager.GetString("STATUS_LoadingFiles", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_LoadingLearnset() As String
        Get
            Return ResourceManager.GetString("STATUS_LoadingLearnset", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_LoadingProject() As String
        Get
            Return ResourceManager.GetString("STATUS_LoadingProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_OCRFiles() As String
        Get
            Return ResourceManager.GetString("STATUS_OCRFiles", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_ProcessingXDocs() As String
        Get
            Return ResourceManager.GetString("STATUS_ProcessingXDocs", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_Ready() As String
        Get
            Return ResourceManager.GetString("STATUS_Ready", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_SavingLearnset() As String
        Get
            Return ResourceManager.GetString("STATUS_SavingLearnset", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_SavingProject() As String
        Get
            Return ResourceManager.GetString("STATUS_SavingProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_TrainFiles() As String
        Get
            Return ResourceManager.GetString("STATUS_TrainFiles", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property STATUS_ZoneLocsUpgraded() As String
        Get
            Return ResourceManager.GetString("STATUS_ZoneLocsUpgraded", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Menu and toolbar captions. An accelerator marker such as "&amp;" inside a translated text
    ''' takes effect only in controls that interpret it, and each culture chooses its own letter.
    ''' </summary>
    Friend ReadOnly Property TOOL_AddBenchmarkExceptionUnconfident() As String
        Get
            Return ResourceManager.GetString("TOOL_AddBenchmarkExceptionUnconfident", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_AddBenchmarkExceptionValid() As String
        Get
            Return ResourceManager.GetString("TOOL_AddBenchmarkExceptionValid", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_AddClassNode() As String
        Get
            Return ResourceManager.GetString("TOOL_AddClassNode", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_AddFolder() As String
        Get
            Return ResourceManager.GetString("TOOL_AddFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_AddTemplate() As String
        Get
            Return ResourceManager.GetString("TOOL_AddTemplate", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_AutoSpecificLearning() As String
        Get
            Return ResourceManager.GetString("TOOL_AutoSpecificLearning", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Calculator() As String
        Get
            Return ResourceManager.GetString("TOOL_Calculator", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ChangeLicense() As String
        Get
            Return ResourceManager.GetString("TOOL_ChangeLicense", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ChooseDetails() As String
        Get
            Return ResourceManager.GetString("TOOL_ChooseDetails", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassDropCancel() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassDropCancel", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Classification() As String
        Get
            Return ResourceManager.GetString("TOOL_Classification", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassifyLines() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifyLines", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassifyParagraphs() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifyParagraphs", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassifySelectedDocuments() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifySelectedDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassifySelectedDocumentsRecursive() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifySelectedDocumentsRecursive", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassifySelection() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassifySelection", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassLevelThresholds() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassLevelThresholds", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassName() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassName", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClassProperties() As String
        Get
            Return ResourceManager.GetString("TOOL_ClassProperties", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ClearInfoAll() As String
        Get
            Return ResourceManager.GetString("TOOL_ClearInfoAll", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' TOOL_Col_1 to TOOL_Col_6 are six fixed keys. A seventh column needs both a new .resx entry
    ''' and a new property, because nothing here builds the key from a number.
    ''' </summary>
    Friend ReadOnly Property TOOL_Col_1() As String
        Get
            Return ResourceManager.GetString("TOOL_Col_1", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Col_2() As String
        Get
            Return ResourceManager.GetString("TOOL_Col_2", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Col_3() As String
        Get
            Return ResourceManager.GetString("TOOL_Col_3", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Col_4() As String
        Get
            Return ResourceManager.GetString("TOOL_Col_4", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Col_5() As String
        Get
            Return ResourceManager.GetString("TOOL_Col_5", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Col_6() As String
        Get
            Return ResourceManager.GetString("TOOL_Col_6", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Configure() As String
        Get
            Return ResourceManager.GetString("TOOL_Configure", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ConfigureClassifier() As String
        Get
            Return ResourceManager.GetString("TOOL_ConfigureClassifier", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Customize() As String
        Get
            Return ResourceManager.GetString("TOOL_Customize", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_CutClass() As String
        Get
            Return ResourceManager.GetString("TOOL_CutClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DeleteClass() As String
        Get
            Return ResourceManager.GetString("TOOL_DeleteClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DeleteFolder() As String
        Get
            Return ResourceManager.GetString("TOOL_DeleteFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DeleteTemplate() As String
        Get
            Return ResourceManager.GetString("TOOL_DeleteTemplate", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DeleteValFormForInstance() As String
        Get
            Return ResourceManager.GetString("TOOL_DeleteValFormForInstance", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DeleteValidationForm() As String
        Get
            Return ResourceManager.GetString("TOOL_DeleteValidationForm", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DeleteValidationPanel() As String
        Get
            Return ResourceManager.GetString("TOOL_DeleteValidationPanel", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DerivedClassName() As String
        Get
            Return ResourceManager.GetString("TOOL_DerivedClassName", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DisplayinDocumentViewer() As String
        Get
            Return ResourceManager.GetString("TOOL_DisplayinDocumentViewer", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DisplayinSelectionList() As String
        Get
            Return ResourceManager.GetString("TOOL_DisplayinSelectionList", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DisplayValFormForInstance() As String
        Get
            Return ResourceManager.GetString("TOOL_DisplayValFormForInstance", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' TOOL_DisplayValFormForInstance2 is a key of its own, not a variant chosen at run time. Its
    ''' text comes only from its own entry.
    ''' </summary>
    Friend ReadOnly Property TOOL_DisplayValFormForInstance2() As String
        Get
            Return ResourceManager.GetString("TOOL_DisplayValFormForInstance2", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_DocReviewRules() As String
        Get
            Return ResourceManager.GetString("TOOL_DocReviewRules", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Controls that read &amp; as an accelerator marker show a literal ampersand only when it is
    ''' stored as &amp;&amp;. Every translation has to double any ampersand that should appear as
    ''' text.
    ''' </summary>
    Friend ReadOnly Property TOOL_Execute() As String
        Get
            Return ResourceManager.GetString("TOOL_Execute", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Exit() As String
        Get
            Return ResourceManager.GetString("TOOL_Exit", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ExtractAllClasses() As String
        Get
            Return ResourceManager.GetString("TOOL_ExtractAllClasses", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ExtractBatchFoldersRecursive() As String
        Get
            Return ResourceManager.GetString("TOOL_ExtractBatchFoldersRecursive", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The key spelling is passed as written and must match the .resx entry exactly. Renaming the
    ''' property alone leaves the lookup unchanged, and renaming only the .resx entry makes this
    ''' property return Nothing.
    ''' </summary>
    Friend ReadOnly Property TOOL_ExtractClassAndSublasses() As String
        Get
            Return ResourceManager.GetString("TOOL_ExtractClassAndSublasses", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ExtractionBenchmark() As String
        Get
            Return ResourceManager.GetString("TOOL_ExtractionBenchmark", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ExtractSelectedClass() As String
        Get
            Return ResourceManager.GetString("TOOL_ExtractSelectedClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ExtractSelectedDocuments() As String
        Get
            Return ResourceManager.GetString("TOOL_ExtractSelectedDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ExtractSelectedFolders() As String
        Get
            Return ResourceManager.GetString("TOOL_ExtractSelectedFolders", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_File() As String
        Get
            Return ResourceManager.GetString("TOOL_File", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_FolderProperties() As String
        Get
            Return ResourceManager.GetString("TOOL_FolderProperties", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Help() As String
        Get
            Return ResourceManager.GetString("TOOL_Help", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_HelpContent() As String
        Get
            Return ResourceManager.GetString("TOOL_HelpContent", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Image() As String
        Get
            Return ResourceManager.GetString("TOOL_Image", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ImageClustering() As String
        Get
            Return ResourceManager.GetString("TOOL_ImageClustering", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ImportSKB() As String
        Get
            Return ResourceManager.GetString("TOOL_ImportSKB", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Info() As String
        Get
            Return ResourceManager.GetString("TOOL_Info", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_NewInvoiceProject() As String
        Get
            Return ResourceManager.GetString("TOOL_NewInvoiceProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_NewProject() As String
        Get
            Return ResourceManager.GetString("TOOL_NewProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_NewSamples() As String
        Get
            Return ResourceManager.GetString("TOOL_NewSamples", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_OCRSelectedDocuments() As String
        Get
            Return ResourceManager.GetString("TOOL_OCRSelectedDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_OCRSelectedDocumentsRecursive() As String
        Get
            ' TOOL_OCRSelectedDocumentsRecursive is stored apart from TOOL_OCRSelectedDocuments.
            ' No suffix is added to the shorter text at run time, so a translation that omits this
            ' key falls back for this key alone.
            Return ResourceManager.GetString("TOOL_OCRSelectedDocumentsRecursive", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_OpenProject() As String
        Get
            Return ResourceManager.GetString("TOOL_OpenProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_OpenTestFolder() As String
        Get
            Return ResourceManager.GetString("TOOL_OpenTestFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_OptimizeParameters() As String
        Get
            Return ResourceManager.GetString("TOOL_OptimizeParameters", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_PasteClass() As String
        Get
            Return ResourceManager.GetString("TOOL_PasteClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_PerformAutoFoldering() As String
        Get
            Return ResourceManager.GetString("TOOL_PerformAutoFoldering", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ProcessBatch() As String
        Get
            Return ResourceManager.GetString("TOOL_ProcessBatch", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ProcessSelectedDocuments() As String
        Get
            Return ResourceManager.GetString("TOOL_ProcessSelectedDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ProcessSelectedDocumentsRecursive() As String
        Get
            Return ResourceManager.GetString("TOOL_ProcessSelectedDocumentsRecursive", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Project() As String
        Get
            Return ResourceManager.GetString("TOOL_Project", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ProjectSettings() As String
        Get
            Return ResourceManager.GetString("TOOL_ProjectSettings", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ProjProperties() As String
        Get
            Return ResourceManager.GetString("TOOL_ProjProperties", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_RecentProjects() As String
        Get
            Return ResourceManager.GetString("TOOL_RecentProjects", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_RecentTestFolder() As String
        Get
            Return ResourceManager.GetString("TOOL_RecentTestFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ReferenceResultMatrixHierarchical() As String
        Get
            Return ResourceManager.GetString("TOOL_ReferenceResultMatrixHierarchical", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ReferenceResultMatrixNonHierarchical() As String
        Get
            ' This key ends in NonHierarchical, while the matching MESSAGE_ key ends in
            ' _NotHierarchical. The two spellings belong to separate entries, and a search by one
            ' spelling does not find the other.
            Return ResourceManager.GetString("TOOL_ReferenceResultMatrixNonHierarchical", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_RemoveBenchmarkException() As String
        Get
            Return ResourceManager.GetString("TOOL_RemoveBenchmarkException", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_RenameClass() As String
        Get
            Return ResourceManager.GetString("TOOL_RenameClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_RenameFolder() As String
        Get
            Return ResourceManager.GetString("TOOL_RenameFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_RenameTemplate() As String
        Get
            Return ResourceManager.GetString("TOOL_RenameTemplate", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ResultMatrix() As String
        Get
            Return ResourceManager.GetString("TOOL_ResultMatrix", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_SaveasMailroomProject() As String
        Get
            Return ResourceManager.GetString("TOOL_SaveasMailroomProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_SaveProject() As String
        Get
            ' TOOL_SaveProject, CAPTION_SaveProject and MESSAGE_SaveProject are three separate
            ' lookups. Changing the wording of one in a .resx leaves the other two as they were.
            Return ResourceManager.GetString("TOOL_SaveProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_SaveProjectAs() As String
        Get
            Return ResourceManager.GetString("TOOL_SaveProjectAs", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ScriptResources() As String
        Get
            Return ResourceManager.GetString("TOOL_ScriptResources", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ScriptVariables() As String
        Get
            Return ResourceManager.GetString("TOOL_ScriptVariables", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Selection() As String
        Get
            Return ResourceManager.GetString("TOOL_Selection", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_SelectionList() As String
        Get
            Return ResourceManager.GetString("TOOL_SelectionList", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_SetupOnlineLearning() As String
        Get
            Return ResourceManager.GetString("TOOL_SetupOnlineLearning", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowClassificationDesign() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowClassificationDesign", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowClassificationResults() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowClassificationResults", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowDocumentViewer() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowDocumentViewer", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowExtractionDesign() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowExtractionDesign", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowExtractionResults() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowExtractionResults", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowMatrix() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowMatrix", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowScript() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowScript", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ShowValidationRules() As String
        Get
            Return ResourceManager.GetString("TOOL_ShowValidationRules", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TemplateProperties() As String
        Get
            Return ResourceManager.GetString("TOOL_TemplateProperties", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TestDocumentSeparation() As String
        Get
            Return ResourceManager.GetString("TOOL_TestDocumentSeparation", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TestFolder() As String
        Get
            Return ResourceManager.GetString("TOOL_TestFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TestScriptRuntimeEvents() As String
        Get
            Return ResourceManager.GetString("TOOL_TestScriptRuntimeEvents", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TestValidation() As String
        Get
            Return ResourceManager.GetString("TOOL_TestValidation", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TestValidationInstance() As String
        Get
            Return ResourceManager.GetString("TOOL_TestValidationInstance", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TestVerification() As String
        Get
            Return ResourceManager.GetString("TOOL_TestVerification", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TextFiltering() As String
        Get
            Return ResourceManager.GetString("TOOL_TextFiltering", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Tools() As String
        Get
            Return ResourceManager.GetString("TOOL_Tools", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TrainClassification() As String
        Get
            Return ResourceManager.GetString("TOOL_TrainClassification", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TrainExtraction() As String
        Get
            Return ResourceManager.GetString("TOOL_TrainExtraction", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TrainingResultMatrix() As String
        Get
            Return ResourceManager.GetString("TOOL_TrainingResultMatrix", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TrainingSet_Classification() As String
        Get
            Return ResourceManager.GetString("TOOL_TrainingSet_Classification", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TrainingSet_Extraction() As String
        Get
            Return ResourceManager.GetString("TOOL_TrainingSet_Extraction", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_TrainProject() As String
        Get
            Return ResourceManager.GetString("TOOL_TrainProject", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' TOOL_UpgradeZoneLocs, MESSAGE_NoZoneLocsToUpgrade and STATUS_ZoneLocsUpgraded sit under
    ''' three prefixes and so appear far apart in this alphabetical order. A change to one wording
    ''' does not touch the others.
    ''' </summary>
    Friend ReadOnly Property TOOL_UpgradeZoneLocs() As String
        Get
            Return ResourceManager.GetString("TOOL_UpgradeZoneLocs", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Useforbothclassificationtypes() As String
        Get
            ' The Usefor keys mix casing in their tails, with Useforbothclassificationtypes in
            ' lower case and UseforExtraction with a capital E. Each is passed exactly as shown,
            ' and translations must copy each casing as it stands.
            Return ResourceManager.GetString("TOOL_Useforbothclassificationtypes", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Useforcontextclassification() As String
        Get
            Return ResourceManager.GetString("TOOL_Useforcontextclassification", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_UseforExtraction() As String
        Get
            Return ResourceManager.GetString("TOOL_UseforExtraction", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_Useforlayoutclassification() As String
        Get
            Return ResourceManager.GetString("TOOL_Useforlayoutclassification", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ValidateLicense() As String
        Get
            Return ResourceManager.GetString("TOOL_ValidateLicense", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ValidateProject() As String
        Get
            Return ResourceManager.GetString("TOOL_ValidateProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ValidationForm() As String
        Get
            Return ResourceManager.GetString("TOOL_ValidationForm", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ValidationFormLayout() As String
        Get
            Return ResourceManager.GetString("TOOL_ValidationFormLayout", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ValidationPanel() As String
        Get
            Return ResourceManager.GetString("TOOL_ValidationPanel", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_View() As String
        Get
            Return ResourceManager.GetString("TOOL_View", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOL_ViewName() As String
        Get
            Return ResourceManager.GetString("TOOL_ViewName", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Tooltip texts. A ToolTip shows nothing for a Nothing or empty string, so a key missing from
    ''' every resource set makes that tooltip disappear without an error.
    ''' </summary>
    Friend ReadOnly Property TOOLTIP_AddFilesToTrainingset() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_AddFilesToTrainingset", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_AddLayoutCls() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_AddLayoutCls", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_AddTextCls() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_AddTextCls", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_ClassifySelectedDocuments() As String
        Get
            ' A tool caption and its tooltip come from distinct keys with matching tails. A
            ' translator can change one without the other, and nothing here keeps the two texts
            ' consistent.
            Return ResourceManager.GetString("TOOLTIP_ClassifySelectedDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_CopyFiles() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_CopyFiles", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' The 3Dots keys are stored separately from their plain counterparts. The trailing dots are
    ''' part of each translated text and are not appended here.
    ''' </summary>
    Friend ReadOnly Property TOOLTIP_CopyFiles3Dots() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_CopyFiles3Dots", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_CopyLearnset() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_CopyLearnset", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_CopyLearnset3Dots() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_CopyLearnset3Dots", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_DeleteClass() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_DeleteClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_ExtractSelectedDocuments() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_ExtractSelectedDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_FileLists() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_FileLists", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_InfoNoValidWritePasswordEntered() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_InfoNoValidWritePasswordEntered", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_OpenTestFolder() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_OpenTestFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_ProcessSelectedDocuments() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_ProcessSelectedDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_Redirection() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Redirection", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_Selection() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Selection", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_TestFolder() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_TestFolder", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_TrainingSet() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_TrainingSet", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property TOOLTIP_Unlocked() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_Unlocked", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' Warning texts. As with the other groups, a key absent from the neutral resources yields
    ''' Nothing, and a caller that passes that to a message box shows an empty text.
    ''' </summary>
    Friend ReadOnly Property WARNING_BadDirectX() As String
        Get
            Return ResourceManager.GetString("WARNING_BadDirectX", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_CannotAddIfLearnsetIsReferenced() As String
        Get
            Return ResourceManager.GetString("WARNING_CannotAddIfLearnsetIsReferenced", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_CascadeProject() As String
        Get
            Return ResourceManager.GetString("WARNING_CascadeProject", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_ClassAlreadyExists() As String
        Get
            Return ResourceManager.GetString("WARNING_ClassAlreadyExists", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_ClassificationFailedBecause() As String
        Get
            ' Only the stored text is returned. Any detail shown together with it, such as an
            ' exception message, has to be added by the caller, since the lookup takes no
            ' arguments.
            Return ResourceManager.GetString("WARNING_ClassificationFailedBecause", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_ClassNotFound() As String
        Get
            Return ResourceManager.GetString("WARNING_ClassNotFound", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_CutClass() As String
        Get
            Return ResourceManager.GetString("WARNING_CutClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_CutClassParent() As String
        Get
            Return ResourceManager.GetString("WARNING_CutClassParent", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_ExtractionFailedBecause() As String
        Get
            Return ResourceManager.GetString("WARNING_ExtractionFailedBecause", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_FileDoesntExist() As String
        Get
            Return ResourceManager.GetString("WARNING_FileDoesntExist", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_FolderAlreadyExists() As String
        Get
            Return ResourceManager.GetString("WARNING_FolderAlreadyExists", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_FolderNotFound() As String
        Get
            Return ResourceManager.GetString("WARNING_FolderNotFound", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_Folders() As String
        Get
            Return ResourceManager.GetString("WARNING_Folders", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_InvalidTrainingDoc() As String
        Get
            Return ResourceManager.GetString("WARNING_InvalidTrainingDoc", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_LoadLearnset() As String
        Get
            Return ResourceManager.GetString("WARNING_LoadLearnset", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' WARNING_LoadProjectError1 and WARNING_LoadProjectError2 are independent entries. Nothing
    ''' here combines them, so any joining and its order belong to the caller.
    ''' </summary>
    Friend ReadOnly Property WARNING_LoadProjectError1() As String
        Get
            Return ResourceManager.GetString("WARNING_LoadProjectError1", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_LoadProjectError2() As String
        Get
            Return ResourceManager.GetString("WARNING_LoadProjectError2", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_Locked() As String
        Get
            Return ResourceManager.GetString("WARNING_Locked", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' WARNING_Locked2 has its own key and text, separate from WARNING_Locked, and each needs its
    ''' own translation.
    ''' </summary>
    Friend ReadOnly Property WARNING_Locked2() As String
        Get
            Return ResourceManager.GetString("WARNING_Locked2", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_NoClassSelected() As String
        Get
            Return ResourceManager.GetString("WARNING_NoClassSelected", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_NoContentCls() As String
        Get
            Return ResourceManager.GetString("WARNING_NoContentCls", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_NoDocuments() As String
        Get
            Return ResourceManager.GetString("WARNING_NoDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_NoDocumentsOrFolders() As String
        Get
            Return ResourceManager.GetString("WARNING_NoDocumentsOrFolders", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_NoOCR() As String
        Get
            Return ResourceManager.GetString("WARNING_NoOCR", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_NoOCRforExtractionTraining() As String
        Get
            ' WARNING_NoOCR and WARNING_NoOCRforExtractionTraining are distinct keys, and the
            ' lower-case for in the longer one is part of the key. A translation file must spell
            ' it the same way, or this lookup falls back.
            Return ResourceManager.GetString("WARNING_NoOCRforExtractionTraining", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_NoSubfolders() As String
        Get
            Return ResourceManager.GetString("WARNING_NoSubfolders", resourceCulture)
        End Get
    End Property

    ''' <summary>
    ''' WARNING_NoSubfolders2 has its own key and text, separate from WARNING_NoSubfolders.
    ''' </summary>
    Friend ReadOnly Property WARNING_NoSubfolders2() As String
        Get
            Return ResourceManager.GetString("WARNING_NoSubfolders2", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_NoSuchClass() As String
        Get
            Return ResourceManager.GetString("WARNING_NoSuchClass", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_NoTrainingsetLoaded() As String
        Get
            Return ResourceManager.GetString("WARNING_NoTrainingsetLoaded", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_OCRFailedBecause() As String
        Get
            Return ResourceManager.GetString("WARNING_OCRFailedBecause", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_ProcessingFailedBecause() As String
        Get
            Return ResourceManager.GetString("WARNING_ProcessingFailedBecause", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_ProjectInvalid() As String
        Get
            Return ResourceManager.GetString("WARNING_ProjectInvalid", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_ProjectPasswordProtected() As String
        Get
            Return ResourceManager.GetString("WARNING_ProjectPasswordProtected", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_ReadOnly() As String
        Get
            Return ResourceManager.GetString("WARNING_ReadOnly", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_ReservedFilename() As String
        Get
            Return ResourceManager.GetString("WARNING_ReservedFilename", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_Save() As String
        Get
            Return ResourceManager.GetString("WARNING_Save", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_SaveAsPathExists() As String
        Get
            Return ResourceManager.GetString("WARNING_SaveAsPathExists", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_SaveNewerVersion() As String
        Get
            Return ResourceManager.GetString("WARNING_SaveNewerVersion", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_SaveProjectWithError() As String
        Get
            Return ResourceManager.GetString("WARNING_SaveProjectWithError", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_SharedTrainset() As String
        Get
            ' The keys spell this word in several ways, such as Trainset, Trainingset,
            ' TrainingSet, LearnSet and Learnset. A new key named by analogy with a neighbour can
            ' end up differing from an existing one only in casing, which still makes it a
            ' separate entry.
            Return ResourceManager.GetString("WARNING_SharedTrainset", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_TestWithTextDocuments() As String
        Get
            Return ResourceManager.GetString("WARNING_TestWithTextDocuments", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_TrainXDCOnly() As String
        Get
            Return ResourceManager.GetString("WARNING_TrainXDCOnly", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property WARNING_WriteProtected() As String
        Get
            ' Adding a key to the .resx and regenerating adds a property at its alphabetical
            ' place. Removing a key removes its property, so every caller of that property fails
            ' to compile instead of receiving Nothing at run time.
            Return ResourceManager.GetString("WARNING_WriteProtected", resourceCulture)
        End Get
    End Property
End Module
End Namespace
