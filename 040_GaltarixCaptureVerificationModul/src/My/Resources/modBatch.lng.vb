' Exposes the localized strings of the modBatch_lng resource set as shared read-only properties,
' so callers read modBatch_lng.Info_BatchOpened instead of passing key strings around. Every
' string property reads through the shared ResourceManager property and passes the shared
' resourceCulture, so one Culture setting governs all lookups in this class. No call order is
' required: the first property read creates the manager, and Culture may be set or left Nothing
' before or between reads.
Option Strict On
Option Explicit On

Namespace My.Resources
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class modBatch_lng

        ''' <summary>
        ''' Cached manager, Nothing until the ResourceManager getter first runs, then shared by
        ''' every property of this class.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Culture override for every lookup in this class; while it stays Nothing,
        ''' ResourceManager.GetString uses the calling thread's CurrentUICulture.
        ''' </summary>
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        ''' <summary>
        ''' The Friend constructor keeps code outside this assembly from creating instances; all
        ''' members are shared, so an instance carries no state.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Hidden from ordinary IntelliSense lists; callers that need a key not wrapped by a
        ''' property below can use this manager directly.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' Lazy creation: the base name must match the embedded resource's manifest name,
                ' and GetType(...).Assembly makes the lookup start in the assembly containing this
                ' class. There is no locking, so two threads reading at once may each build a
                ' manager; both are built with the same arguments and the later assignment is
                ' kept.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Capture.Verification.Module.modBatch_lng", GetType(modBatch_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' The field is shared, so setting this changes the text of every later property read for
        ''' all callers in the process; modMain_lng keeps its own separate culture and is not
        ''' affected.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        ''' Each string property passes a key identical to its own name, so renaming a property
        ''' without renaming the resource entry makes GetString return Nothing instead of failing at
        ''' compile time. Nothing is cached here: each read repeats the lookup, so a Culture change
        ''' takes effect at once, while ResourceManager keeps loaded resource sets itself.
        ''' </summary>
        Friend Shared ReadOnly Property Error_LoadingProjectFailedLicError As String
            Get
                Return ResourceManager.GetString("Error_LoadingProjectFailedLicError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_AllowAnnotations As String
            Get
                Return ResourceManager.GetString("Info_AllowAnnotations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_ApplicationTerminated As String
            Get
                Return ResourceManager.GetString("Info_ApplicationTerminated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_BatchOpened As String
            Get
                Return ResourceManager.GetString("Info_BatchOpened", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_CloseBatch As String
            Get
                Return ResourceManager.GetString("Info_CloseBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_CountNotVerifiedDocuments As String
            Get
                Return ResourceManager.GetString("Info_CountNotVerifiedDocuments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_CountNotVerifiedFolders As String
            Get
                Return ResourceManager.GetString("Info_CountNotVerifiedFolders", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_PartialBatchRelease As String
            Get
                Return ResourceManager.GetString("Info_PartialBatchRelease", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_ProjectLoaded As String
            Get
                Return ResourceManager.GetString("Info_ProjectLoaded", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_RejectBatch As String
            Get
                Return ResourceManager.GetString("Info_RejectBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_SaveChangesToXDocument As String
            Get
                Return ResourceManager.GetString("Info_SaveChangesToXDocument", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Info_SaveChangesToXDocument and its two suffixed variants are three separate entries;
        ''' changing the text of one leaves the other two as they were.
        ''' </summary>
        Friend Shared ReadOnly Property Info_SaveChangesToXDocument_ActionCanceled As String
            Get
                Return ResourceManager.GetString("Info_SaveChangesToXDocument_ActionCanceled", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_SaveChangesToXDocument_SaveXRootFolder As String
            Get
                Return ResourceManager.GetString("Info_SaveChangesToXDocument_SaveXRootFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_SaveXRootFolder As String
            Get
                Return ResourceManager.GetString("Info_SaveXRootFolder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_SuppressReporting As String
            Get
                Return ResourceManager.GetString("Info_SuppressReporting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_SuspendBatch As String
            Get
                Return ResourceManager.GetString("Info_SuspendBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_UseReportingForBatch As String
            Get
                Return ResourceManager.GetString("Info_UseReportingForBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_XFolderMappedWithAC As String
            Get
                Return ResourceManager.GetString("Info_XFolderMappedWithAC", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Info_XFolderObjectReinitialized As String
            Get
                Return ResourceManager.GetString("Info_XFolderObjectReinitialized", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoBatchSendToQC_RejectedDocs As String
            Get
                Return ResourceManager.GetString("InfoBatchSendToQC_RejectedDocs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoBatchSendToQC_RejectedPages As String
            Get
                Return ResourceManager.GetString("InfoBatchSendToQC_RejectedPages", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Lookup goes from the requested culture to its parent and then to the neutral resources:
        ''' with Culture set to de-AT, a key missing from de-AT is taken from de, and if it is
        ''' absent there as well, from the neutral set.
        ''' </summary>
        Friend Shared ReadOnly Property Msg_Err_BatchDeleted As String
            Get
                Return ResourceManager.GetString("Msg_Err_BatchDeleted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Error_Loading As String
            Get
                Return ResourceManager.GetString("Msg_Error_Loading", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_BatchNotValid As String
            Get
                Return ResourceManager.GetString("Msg_Info_BatchNotValid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_BatchNotValidAfterBatchRestructuring As String
            Get
                Return ResourceManager.GetString("Msg_Info_BatchNotValidAfterBatchRestructuring", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_InvalidBatchStructure As String
            Get
                Return ResourceManager.GetString("Msg_Info_InvalidBatchStructure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_NoDocumentsToProcess As String
            Get
                Return ResourceManager.GetString("Msg_Info_NoDocumentsToProcess", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Info_NoWaitingBatches As String
            Get
                Return ResourceManager.GetString("Msg_Info_NoWaitingBatches", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Question_AskSuspend As String
            Get
                Return ResourceManager.GetString("Msg_Question_AskSuspend", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Question_CloseBatch As String
            Get
                Return ResourceManager.GetString("Msg_Question_CloseBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Question_CloseBatchPartialBatchRelease As String
            Get
                Return ResourceManager.GetString("Msg_Question_CloseBatchPartialBatchRelease", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Question_MustSuspend As String
            Get
                Return ResourceManager.GetString("Msg_Question_MustSuspend", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Question_SavingDoc As String
            Get
                Return ResourceManager.GetString("Msg_Question_SavingDoc", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' TryOpenNextBatch and TryOpenNextBatch2 are distinct keys with independent text; the
        ''' trailing digit is part of the key, not an index.
        ''' </summary>
        Friend Shared ReadOnly Property Msg_Question_TryOpenNextBatch As String
            Get
                Return ResourceManager.GetString("Msg_Question_TryOpenNextBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Msg_Question_TryOpenNextBatch2 As String
            Get
                Return ResourceManager.GetString("Msg_Question_TryOpenNextBatch2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_CloseBatch As String
            Get
                Return ResourceManager.GetString("STB_CloseBatch", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Error_LoadingProjectFailedLicError and STB_LoadingProjectFailedLicError are separate
        ''' entries, so wording that must match in both places has to be edited twice.
        ''' </summary>
        Friend Shared ReadOnly Property STB_LoadingProjectFailedLicError As String
            Get
                Return ResourceManager.GetString("STB_LoadingProjectFailedLicError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_LoadProject As String
            Get
                Return ResourceManager.GetString("STB_LoadProject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_OpenBatch As String
            Get
                Return ResourceManager.GetString("STB_OpenBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STB_SaveDoc As String
            Get
                Return ResourceManager.GetString("STB_SaveDoc", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' A missing TreeInfo_ key yields Nothing rather than an exception, so callers that
        ''' concatenate or format the result must be able to handle Nothing.
        ''' </summary>
        Friend Shared ReadOnly Property TreeInfo_Loading As String
            Get
                Return ResourceManager.GetString("TreeInfo_Loading", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TreeInfo_LoadingProjectFailed As String
            Get
                Return ResourceManager.GetString("TreeInfo_LoadingProjectFailed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TreeInfo_NoDocuments As String
            Get
                Return ResourceManager.GetString("TreeInfo_NoDocuments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TreeInfo_NoWaitingBatches As String
            Get
                Return ResourceManager.GetString("TreeInfo_NoWaitingBatches", resourceCulture)
            End Get
        End Property

        ''' <summary>
        ''' Warning_PartialBatchRelease is a separate entry from Info_PartialBatchRelease and
        ''' Msg_Question_CloseBatchPartialBatchRelease. GetString throws InvalidOperationException
        ''' if an entry under any of these keys holds a value that is not a string.
        ''' </summary>
        Friend Shared ReadOnly Property Warning_PartialBatchRelease As String
            Get
                Return ResourceManager.GetString("Warning_PartialBatchRelease", resourceCulture)
            End Get
        End Property


    End Class
End Namespace
