' Holds the localized texts for batch handling: log and informational lines, message and question
' texts, and the strSTB_ and tree captions. Init copies them from the modBatch_lng resources into
' private module fields. Init must run before any code in the module reads these fields, because
' until then every field except the constant holds Nothing. The imported resource namespace lets
' Init name each resource property without qualification.
Imports Galtarix.Cascade.Project
Imports Galtarix.Capture.Correction.Module._modBatch.Resources.modBatch_lng
Imports Galtarix.Shared
Imports Galtarix.Cascade.XDoc

Namespace _modBatch
Friend Module modBatch

    ''' <summary>
    ''' The strINFO_ group holds texts named after batch settings and batch events. Each is assigned
    ''' on every Init call from the resource property whose name is the field name without the str
    ''' prefix, in mixed case.
    ''' </summary>
    Private strINFO_AllowAddPage As String
    Private strINFO_AllowAutoFoldering As String
    Private strINFO_AllowBatchEditing As String
    Private strINFO_AllowCopyDocument As String
    Private strINFO_AllowDelete As String
    Private strINFO_AllowOnlineLearning As String
    Private strINFO_ApplicationTerminated As String
    Private strINFO_BatchOpened As String
    Private strINFO_CloseBatch As String
    Private strINFO_CountInvalidDocuments As String
    Private strINFO_CountInvalidFolders As String
    Private strINFO_PartialBatchRelease As String
    Private strINFO_ProjectLoaded As String
    Private strINFO_RejectBatch As String
    Private strINFO_SaveChangesToXDocument As String
    Private strINFO_SaveChangesToXDocument_SaveXRootFolder As String
    Private strINFO_SaveChangesToXDocument_ActionCanceled As String
    Private strINFO_SaveXRootFolder As String
    Private strINFO_SuppressReporting As String
    Private strINFO_SuspendBatch As String
    Private strINFO_UseReportingForBatch As String
    Private strINFO_XFolderMappedWithAC As String
    Private strINFO_XFolderObjectReinitialized As String
    ''' <summary>
    ''' The strMSG_ fields come from the Msg_ resource properties. The ERR, ERROR, INFO and QUESTION
    ''' parts of their names match the parts of those property names.
    ''' </summary>
    Private strMSG_ERR_BatchDeleted As String
    Private strMSG_ERROR_Loading As String
    Private strMSG_INFO_InvalidBatchStructure As String
    Private strMSG_INFO_NoDocumentsToProcess As String
    Private strMSG_INFO_NoWaitingBatches As String
    Private strMSG_QUESTION_AskSuspend As String
    Private strMSG_QUESTION_CloseBatch As String
    Private strMSG_QUESTION_CloseBatchPartialBatchRelease As String
    Private strMSG_QUESTION_ForceAndClose As String
    Private strMSG_QUESTION_MustSuspend As String
    Private strMSG_QUESTION_ForceAndSuspend As String
    Private strMSG_QUESTION_SavingDoc As String
    ''' <summary>
    ''' Unlike the neighbouring fields, this text is a compile-time constant that Init never
    ''' assigns, so it does not change with the loaded resources. It is a pipe-separated sequence of
    ''' short codes, labels and numbers, ending in an explanatory sentence, all inside parentheses.
    ''' </summary>
    Private Const strMSG_QUESTION_SavingDoc_CD As String = "(C|&Continue, no save|0|D|&Discard|2|It would be suitable to save at least the document index after changing " &
                    "it.|0)"
    Private strMSG_QUESTION_TryOpenNextBatch As String
    Private strMSG_QUESTION_TryOpenNextBatch2 As String
    ''' <summary>
    ''' Filled from the STB_ resource properties, whose names match the field names once the str
    ''' prefix is removed.
    ''' </summary>
    Private strSTB_CloseBatch As String
    Private strSTB_LoadingProjectFailedLicError As String
    Private strSTB_LoadProject As String
    Private strSTB_OpenBatch As String
    Private strSTB_SaveDoc As String
    Private strSTB_Validating As String
    ''' <summary>
    ''' Filled from the TreeInfo_ resource properties, which follow the same naming pattern as the
    ''' groups above.
    ''' </summary>
    Private strTREEINFO_Loading As String
    Private strTREEINFO_LoadingProjectFailed As String
    Private strTREEINFO_NoDocuments As String
    Private strTREEINFO_NoWaitingBatches As String

    ''' <summary>
    ''' Copies each resource text into its field, one assignment per field, covering every
    ''' non-constant field declared above. The fields keep the values read at call time, so calling
    ''' Init again is how they pick up changed resource text. A new text field needs a matching line
    ''' here, or it stays Nothing.
    ''' </summary>
    Public Sub Init()

        strINFO_AllowAddPage = Info_AllowAddPage
        strINFO_AllowAutoFoldering = Info_AllowAutoFoldering
        strINFO_AllowBatchEditing = Info_AllowBatchEditing
        strINFO_AllowCopyDocument = Info_AllowCopyDocument
        strINFO_AllowDelete = Info_AllowDelete
        strINFO_AllowOnlineLearning = Info_AllowOnlineLearning
        strINFO_ApplicationTerminated = Info_ApplicationTerminated
        strINFO_BatchOpened = Info_BatchOpened
        strINFO_CloseBatch = Info_CloseBatch
        strINFO_CountInvalidDocuments = Info_CountInvalidDocuments
        strINFO_CountInvalidFolders = Info_CountInvalidFolders
        strINFO_PartialBatchRelease = Info_PartialBatchRelease
        strINFO_ProjectLoaded = Info_ProjectLoaded
        strINFO_RejectBatch = Info_RejectBatch
        strINFO_SaveChangesToXDocument = Info_SaveChangesToXDocument
        strINFO_SaveChangesToXDocument_SaveXRootFolder = Info_SaveChangesToXDocument_SaveXRootFolder
        strINFO_SaveChangesToXDocument_ActionCanceled = Info_SaveChangesToXDocument_ActionCanceled
        strINFO_SaveXRootFolder = Info_SaveXRootFolder
        strINFO_SuppressReporting = Info_SuppressReporting
        strINFO_SuspendBatch = Info_SuspendBatch
        strINFO_UseReportingForBatch = Info_UseReportingForBatch
        strINFO_XFolderMappedWithAC = Info_XFolderMappedWithAC
        strINFO_XFolderObjectReinitialized = Info_XFolderObjectReinitialized
        strMSG_ERR_BatchDeleted = Msg_Err_BatchDeleted
        strMSG_ERROR_Loading = Msg_Error_Loading
        strMSG_INFO_InvalidBatchStructure = Msg_Info_InvalidBatchStructure
        strMSG_INFO_NoDocumentsToProcess = Msg_Info_NoDocumentsToProcess
        strMSG_INFO_NoWaitingBatches = Msg_Info_NoWaitingBatches
        strMSG_QUESTION_AskSuspend = Msg_Question_AskSuspend
        strMSG_QUESTION_CloseBatch = Msg_Question_CloseBatch
        strMSG_QUESTION_CloseBatchPartialBatchRelease = Msg_Question_CloseBatchPartialBatchRelease
        strMSG_QUESTION_ForceAndClose = Msg_Question_ForceAndClose
        strMSG_QUESTION_ForceAndSuspend = Msg_Question_ForceAndSuspend
        strMSG_QUESTION_MustSuspend = Msg_Question_MustSuspend
        ' Only the resource-based saving question is set here; strMSG_QUESTION_SavingDoc_CD keeps
        ' its constant text.
        strMSG_QUESTION_SavingDoc = Msg_Question_SavingDoc
        strMSG_QUESTION_TryOpenNextBatch = Msg_Question_TryOpenNextBatch
        strMSG_QUESTION_TryOpenNextBatch2 = Msg_Question_TryOpenNextBatch2
        strSTB_CloseBatch = STB_CloseBatch
        strSTB_LoadingProjectFailedLicError = STB_LoadingProjectFailedLicError
        strSTB_LoadProject = STB_LoadProject
        strSTB_OpenBatch = STB_OpenBatch
        strSTB_SaveDoc = STB_SaveDoc
        strSTB_Validating = STB_Validating
        strTREEINFO_Loading = TreeInfo_Loading
        strTREEINFO_LoadingProjectFailed = TreeInfo_LoadingProjectFailed
        strTREEINFO_NoDocuments = TreeInfo_NoDocuments
        strTREEINFO_NoWaitingBatches = TreeInfo_NoWaitingBatches
    End Sub

End Module
End Namespace
