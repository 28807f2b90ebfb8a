Imports System.Globalization
Imports System.Resources

Namespace _modBatch.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class modBatch_lng

    Private Shared resourceman As Global.System.Resources.ResourceManager
    Private Shared resourceculture As Global.System.Globalization.CultureInfo

    Friend Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    '''   Returns the cached resourcemanager instance used by this class.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If (resourceman Is Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Capture.Correction.Module.modBatch_lng", GetType(modBatch_lng).Assembly)
                resourceman = temp
            End If
            Return resourceman
        End Get
    End Property

    ''' <summary>
    '''   Overrides the current thread's uiculture property for all
    '''   resource lookups using this strongly typed resource class.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceculture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceculture = value
        End Set
    End Property

    Friend Shared ReadOnly Property Error_LoadingProjectFailedLicError() As String
        Get
            Return ResourceManager.GetString("Error_LoadingProjectFailedLicError", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Error_PartialBatchReleaseNotSupported() As String
        Get
            Return ResourceManager.GetString("Error_PartialBatchReleaseNotSupported", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_AllowAddPage() As String
        Get
            Return ResourceManager.GetString("Info_AllowAddPage", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_AllowAutoFoldering() As String
        Get
            Return ResourceManager.GetString("Info_AllowAutoFoldering", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_AllowBatchEditing() As String
        Get
            Return ResourceManager.GetString("Info_AllowBatchEditing", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_AllowCopyDocument() As String
        Get
            Return ResourceManager.GetString("Info_AllowCopyDocument", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_AllowDelete() As String
        Get
            Return ResourceManager.GetString("Info_AllowDelete", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_AllowOnlineLearning() As String
        Get
            Return ResourceManager.GetString("Info_AllowOnlineLearning", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_ApplicationTerminated() As String
        Get
            Return ResourceManager.GetString("Info_ApplicationTerminated", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_BatchOpened() As String
        Get
            Return ResourceManager.GetString("Info_BatchOpened", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_CloseBatch() As String
        Get
            Return ResourceManager.GetString("Info_CloseBatch", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_CountInvalidDocuments() As String
        Get
            Return ResourceManager.GetString("Info_CountInvalidDocuments", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_CountInvalidFolders() As String
        Get
            Return ResourceManager.GetString("Info_CountInvalidFolders", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_PartialBatchRelease() As String
        Get
            Return ResourceManager.GetString("Info_PartialBatchRelease", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_ProjectLoaded() As String
        Get
            Return ResourceManager.GetString("Info_ProjectLoaded", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_RejectBatch() As String
        Get
            Return ResourceManager.GetString("Info_RejectBatch", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_SaveChangesToXDocument() As String
        Get
            Return ResourceManager.GetString("Info_SaveChangesToXDocument", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_SaveChangesToXDocument_ActionCanceled() As String
        Get
            Return ResourceManager.GetString("Info_SaveChangesToXDocument_ActionCanceled", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_SaveChangesToXDocument_SaveXRootFolder() As String
        Get
            Return ResourceManager.GetString("Info_SaveChangesToXDocument_SaveXRootFolder", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_SaveXRootFolder() As String
        Get
            Return ResourceManager.GetString("Info_SaveXRootFolder", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_SuppressReporting() As String
        Get
            Return ResourceManager.GetString("Info_SuppressReporting", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_SuspendBatch() As String
        Get
            Return ResourceManager.GetString("Info_SuspendBatch", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_UseReportingForBatch() As String
        Get
            Return ResourceManager.GetString("Info_UseReportingForBatch", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_XFolderMappedWithAC() As String
        Get
            Return ResourceManager.GetString("Info_XFolderMappedWithAC", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Info_XFolderObjectReinitialized() As String
        Get
            Return ResourceManager.GetString("Info_XFolderObjectReinitialized", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property InfoBatchSendToQC_RejectedDocs() As String
        Get
            Return ResourceManager.GetString("InfoBatchSendToQC_RejectedDocs", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property InfoBatchSendToQC_RejectedPages() As String
        Get
            Return ResourceManager.GetString("InfoBatchSendToQC_RejectedPages", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Err_BatchDeleted() As String
        Get
            Return ResourceManager.GetString("Msg_Err_BatchDeleted", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Error_Loading() As String
        Get
            Return ResourceManager.GetString("Msg_Error_Loading", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Info_InvalidBatchStructure() As String
        Get
            Return ResourceManager.GetString("Msg_Info_InvalidBatchStructure", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Info_NoDocumentsToProcess() As String
        Get
            Return ResourceManager.GetString("Msg_Info_NoDocumentsToProcess", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Info_NoWaitingBatches() As String
        Get
            Return ResourceManager.GetString("Msg_Info_NoWaitingBatches", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Question_AskSuspend() As String
        Get
            Return ResourceManager.GetString("Msg_Question_AskSuspend", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Question_CloseBatch() As String
        Get
            Return ResourceManager.GetString("Msg_Question_CloseBatch", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Question_CloseBatchPartialBatchRelease() As String
        Get
            Return ResourceManager.GetString("Msg_Question_CloseBatchPartialBatchRelease", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Question_ForceAndClose() As String
        Get
            Return ResourceManager.GetString("Msg_Question_ForceAndClose", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Question_ForceAndSuspend() As String
        Get
            Return ResourceManager.GetString("Msg_Question_ForceAndSuspend", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Question_MustSuspend() As String
        Get
            Return ResourceManager.GetString("Msg_Question_MustSuspend", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Question_SavingDoc() As String
        Get
            Return ResourceManager.GetString("Msg_Question_SavingDoc", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Question_TryOpenNextBatch() As String
        Get
            Return ResourceManager.GetString("Msg_Question_TryOpenNextBatch", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property Msg_Question_TryOpenNextBatch2() As String
        Get
            Return ResourceManager.GetString("Msg_Question_TryOpenNextBatch2", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property STB_CloseBatch() As String
        Get
            Return ResourceManager.GetString("STB_CloseBatch", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property STB_LoadingProjectFailedLicError() As String
        Get
            Return ResourceManager.GetString("STB_LoadingProjectFailedLicError", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property STB_LoadProject() As String
        Get
            Return ResourceManager.GetString("STB_LoadProject", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property STB_OpenBatch() As String
        Get
            Return ResourceManager.GetString("STB_OpenBatch", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property STB_SaveDoc() As String
        Get
            Return ResourceManager.GetString("STB_SaveDoc", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property STB_Validating() As String
        Get
            Return ResourceManager.GetString("STB_Validating", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property TreeInfo_Loading() As String
        Get
            Return ResourceManager.GetString("TreeInfo_Loading", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property TreeInfo_LoadingProjectFailed() As String
        Get
            Return ResourceManager.GetString("TreeInfo_LoadingProjectFailed", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property TreeInfo_NoDocuments() As String
        Get
            Return ResourceManager.GetString("TreeInfo_NoDocuments", resourceculture)
        End Get
    End Property

    Friend Shared ReadOnly Property TreeInfo_NoWaitingBatches() As String
        Get
            Return ResourceManager.GetString("TreeInfo_NoWaitingBatches", resourceculture)
        End Get
    End Property
End Class
End Namespace
