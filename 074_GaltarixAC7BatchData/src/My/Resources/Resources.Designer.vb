Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.AC7.BatchData.Resources", GetType(Resources).Assembly)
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
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property BatchFieldValuesDialogTitle() As String
            Get
                Return ResourceManager.GetString("BatchFieldValuesDialogTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BatchFilterDialogTitle() As String
            Get
                Return ResourceManager.GetString("BatchFilterDialogTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BatchStateCompleted() As String
            Get
                Return ResourceManager.GetString("BatchStateCompleted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BatchStateError() As String
            Get
                Return ResourceManager.GetString("BatchStateError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BatchStateInProgress() As String
            Get
                Return ResourceManager.GetString("BatchStateInProgress", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BatchStateReady() As String
            Get
                Return ResourceManager.GetString("BatchStateReady", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BatchStateReserved() As String
            Get
                Return ResourceManager.GetString("BatchStateReserved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BatchStateSuspended() As String
            Get
                Return ResourceManager.GetString("BatchStateSuspended", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BatchStateUnknown() As String
            Get
                Return ResourceManager.GetString("BatchStateUnknown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BooleanValueFalse() As String
            Get
                Return ResourceManager.GetString("BooleanValueFalse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BooleanValueTrue() As String
            Get
                Return ResourceManager.GetString("BooleanValueTrue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BoolOperationEqualTo() As String
            Get
                Return ResourceManager.GetString("BoolOperationEqualTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BoolOperationNotEqualTo() As String
            Get
                Return ResourceManager.GetString("BoolOperationNotEqualTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonCancel() As String
            Get
                Return ResourceManager.GetString("ButtonCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonHelp() As String
            Get
                Return ResourceManager.GetString("ButtonHelp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ButtonOK() As String
            Get
                Return ResourceManager.GetString("ButtonOK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColBatchClass() As String
            Get
                Return ResourceManager.GetString("ColBatchClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColBatchField() As String
            Get
                Return ResourceManager.GetString("ColBatchField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColBatchFieldValue() As String
            Get
                Return ResourceManager.GetString("ColBatchFieldValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColBatchFieldValueWithName() As String
            Get
                Return ResourceManager.GetString("ColBatchFieldValueWithName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColCriteria() As String
            Get
                Return ResourceManager.GetString("ColCriteria", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColDate() As String
            Get
                Return ResourceManager.GetString("ColDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColErrorStatus() As String
            Get
                Return ResourceManager.GetString("ColErrorStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColExternalBatchID() As String
            Get
                Return ResourceManager.GetString("ColExternalBatchID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColFilter() As String
            Get
                Return ResourceManager.GetString("ColFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColPriority() As String
            Get
                Return ResourceManager.GetString("ColPriority", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColQueue() As String
            Get
                Return ResourceManager.GetString("ColQueue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColScanStationID() As String
            Get
                Return ResourceManager.GetString("ColScanStationID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColScanUser() As String
            Get
                Return ResourceManager.GetString("ColScanUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColStationID() As String
            Get
                Return ResourceManager.GetString("ColStationID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColStatus() As String
            Get
                Return ResourceManager.GetString("ColStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColUse() As String
            Get
                Return ResourceManager.GetString("ColUse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColUseToolTip() As String
            Get
                Return ResourceManager.GetString("ColUseToolTip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColValue() As String
            Get
                Return ResourceManager.GetString("ColValue", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConfirmDeleteAll() As String
            Get
                Return ResourceManager.GetString("ConfirmDeleteAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConfirmRowDeletion() As String
            Get
                Return ResourceManager.GetString("ConfirmRowDeletion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaBatchClass() As String
            Get
                Return ResourceManager.GetString("CriteriaBatchClass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaBatchCreationTime() As String
            Get
                Return ResourceManager.GetString("CriteriaBatchCreationTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaBatchField() As String
            Get
                Return ResourceManager.GetString("CriteriaBatchField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaBatchName() As String
            Get
                Return ResourceManager.GetString("CriteriaBatchName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaHasError() As String
            Get
                Return ResourceManager.GetString("CriteriaHasError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaPriority() As String
            Get
                Return ResourceManager.GetString("CriteriaPriority", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaScanStationID() As String
            Get
                Return ResourceManager.GetString("CriteriaScanStationID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaScanUser() As String
            Get
                Return ResourceManager.GetString("CriteriaScanUser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaStationID() As String
            Get
                Return ResourceManager.GetString("CriteriaStationID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CriteriaStatus() As String
            Get
                Return ResourceManager.GetString("CriteriaStatus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DateOperationGreaterThan() As String
            Get
                Return ResourceManager.GetString("DateOperationGreaterThan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DateOperationLessThan() As String
            Get
                Return ResourceManager.GetString("DateOperationLessThan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DateOperationSameDateAs() As String
            Get
                Return ResourceManager.GetString("DateOperationSameDateAs", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EqualityOperationEqualTo() As String
            Get
                Return ResourceManager.GetString("EqualityOperationEqualTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorNoBatchSelected() As String
            Get
                Return ResourceManager.GetString("ErrorNoBatchSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorSelectionIsNotValid() As String
            Get
                Return ResourceManager.GetString("ErrorSelectionIsNotValid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GridButtonIcon() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("GridButtonIcon", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property IntOperationEqualTo() As String
            Get
                Return ResourceManager.GetString("IntOperationEqualTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IntOperationGreaterThan() As String
            Get
                Return ResourceManager.GetString("IntOperationGreaterThan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IntOperationLessThan() As String
            Get
                Return ResourceManager.GetString("IntOperationLessThan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IntOperationNotEqualTo() As String
            Get
                Return ResourceManager.GetString("IntOperationNotEqualTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MessageFilterCriteriaChanged() As String
            Get
                Return ResourceManager.GetString("MessageFilterCriteriaChanged", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoBatchClassSelected() As String
            Get
                Return ResourceManager.GetString("NoBatchClassSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProcessUnknown() As String
            Get
                Return ResourceManager.GetString("ProcessUnknown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusCompleted() As String
            Get
                Return ResourceManager.GetString("StatusCompleted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusError() As String
            Get
                Return ResourceManager.GetString("StatusError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusInProgress() As String
            Get
                Return ResourceManager.GetString("StatusInProgress", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusReady() As String
            Get
                Return ResourceManager.GetString("StatusReady", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusReserved() As String
            Get
                Return ResourceManager.GetString("StatusReserved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StatusSuspended() As String
            Get
                Return ResourceManager.GetString("StatusSuspended", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringOperationContains() As String
            Get
                Return ResourceManager.GetString("StringOperationContains", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringOperationEqualTo() As String
            Get
                Return ResourceManager.GetString("StringOperationEqualTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringOperationGreaterThan() As String
            Get
                Return ResourceManager.GetString("StringOperationGreaterThan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringOperationLessThan() As String
            Get
                Return ResourceManager.GetString("StringOperationLessThan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringOperationNotEqualTo() As String
            Get
                Return ResourceManager.GetString("StringOperationNotEqualTo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StringOperationStartsWith() As String
            Get
                Return ResourceManager.GetString("StringOperationStartsWith", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TheColName() As String
            Get
                Return ResourceManager.GetString("TheColName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolAddFilter() As String
            Get
                Return ResourceManager.GetString("ToolAddFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolDeleteAll() As String
            Get
                Return ResourceManager.GetString("ToolDeleteAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToolDeleteFilter() As String
            Get
                Return ResourceManager.GetString("ToolDeleteFilter", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
