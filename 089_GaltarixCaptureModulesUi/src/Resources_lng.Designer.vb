'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module Resources_lng

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.Capture.Modules.Ui.Resources_lng", GetType(Resources_lng).Assembly)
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

    '''<summary>
    '''  Looks up a localized string similar to Filter Batch Field.
    '''</summary>
    Friend ReadOnly Property BatchFieldValuesDialogTitle() As String
        Get
            Return ResourceManager.GetString("BatchFieldValuesDialogTitle", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Filter Batches.
    '''</summary>
    Friend ReadOnly Property BatchFilterDialogTitle() As String
        Get
            Return ResourceManager.GetString("BatchFilterDialogTitle", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to &amp;Cancel.
    '''</summary>
    Friend ReadOnly Property ButtonCancel() As String
        Get
            Return ResourceManager.GetString("ButtonCancel", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to &amp;Help.
    '''</summary>
    Friend ReadOnly Property ButtonHelp() As String
        Get
            Return ResourceManager.GetString("ButtonHelp", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to &amp;OK.
    '''</summary>
    Friend ReadOnly Property ButtonOK() As String
        Get
            Return ResourceManager.GetString("ButtonOK", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Batch Field.
    '''</summary>
    Friend ReadOnly Property ColBatchField() As String
        Get
            Return ResourceManager.GetString("ColBatchField", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Batch Field Value.
    '''</summary>
    Friend ReadOnly Property ColBatchFieldValue() As String
        Get
            Return ResourceManager.GetString("ColBatchFieldValue", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Batch Field Value {0}.
    '''</summary>
    Friend ReadOnly Property ColBatchFieldValueWithName() As String
        Get
            Return ResourceManager.GetString("ColBatchFieldValueWithName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Criteria.
    '''</summary>
    Friend ReadOnly Property ColCriteria() As String
        Get
            Return ResourceManager.GetString("ColCriteria", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Filter.
    '''</summary>
    Friend ReadOnly Property ColFilter() As String
        Get
            Return ResourceManager.GetString("ColFilter", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Use.
    '''</summary>
    Friend ReadOnly Property ColUse() As String
        Get
            Return ResourceManager.GetString("ColUse", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Clear the checkbox to exclude this filter from the next retrieval of batches.
    '''</summary>
    Friend ReadOnly Property ColUseToolTip() As String
        Get
            Return ResourceManager.GetString("ColUseToolTip", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Value.
    '''</summary>
    Friend ReadOnly Property ColValue() As String
        Get
            Return ResourceManager.GetString("ColValue", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Are you sure you want to clear all the filters?.
    '''</summary>
    Friend ReadOnly Property ConfirmDeleteAll() As String
        Get
            Return ResourceManager.GetString("ConfirmDeleteAll", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Are you sure you want to delete this filter?.
    '''</summary>
    Friend ReadOnly Property ConfirmRowDeletion() As String
        Get
            Return ResourceManager.GetString("ConfirmRowDeletion", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Please select a batch before customizing the filters..
    '''</summary>
    Friend ReadOnly Property ErrorNoBatchSelected() As String
        Get
            Return ResourceManager.GetString("ErrorNoBatchSelected", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Selection is not valid.
    '''</summary>
    Friend ReadOnly Property ErrorSelectionIsNotValid() As String
        Get
            Return ResourceManager.GetString("ErrorSelectionIsNotValid", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Filter selections made will not be used in this current retrieve batch list. This will only take effect when the retrieve batch list is in manual mode, or when the filter criteria are changed in the Batch Class Settings..
    '''</summary>
    Friend ReadOnly Property MessageFilterCriteriaChanged() As String
        Get
            Return ResourceManager.GetString("MessageFilterCriteriaChanged", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Please make a batch class selection first before attempting to add a type of filtering..
    '''</summary>
    Friend ReadOnly Property NoBatchClassSelected() As String
        Get
            Return ResourceManager.GetString("NoBatchClassSelected", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Add Filter.
    '''</summary>
    Friend ReadOnly Property ToolAddFilter() As String
        Get
            Return ResourceManager.GetString("ToolAddFilter", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Delete All.
    '''</summary>
    Friend ReadOnly Property ToolDeleteAll() As String
        Get
            Return ResourceManager.GetString("ToolDeleteAll", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Delete Filter.
    '''</summary>
    Friend ReadOnly Property ToolDeleteFilter() As String
        Get
            Return ResourceManager.GetString("ToolDeleteFilter", resourceCulture)
        End Get
    End Property
End Module
