' Stand-in for Galtarix.Capture.SDK.CustomModule of the capture host's runtime SDK: the login of a module, its runtime
' session with the queue of its process (module), the batches in it and their states. Login2 and the session are .NET
' objects; the batches and their lists are the host's COM objects, whose lists count from 1.
Imports Galtarix.Capture.SDK.Data

Namespace Galtarix.Capture.SDK.CustomModule

    ''' <summary>A batch's state. The names are those under which the suite's parts name the states; names of one state
    ''' share its value. The values are flags, so that a list can ask for several states (ReadyOrSuspended); None asks
    ''' for every state.</summary>
    Public Enum DorvolinDbState As Short
        None = 0
        DORVOLIN_DB_BATCH_NONE = 0
        ''' <summary>Ready for its module: a batch closed as done goes to the next module's queue in this state.</summary>
        Ready = 1
        DorvolinDbBatchReady = 1
        DorvolinDbStateReady = 1
        DorvolinDbStateReadyBatch = 1
        DORVOLIN_DBSTATE_READY = 1
        DORVOLIN_DB_BATCH_ACTIVE = 1
        DB_READY = 1
        KFXSTATE_Ready = 1
        DS_CLOSED = 1
        DORVOLIN_DB_UPDATED = 1
        DORVOLIN_DB_VERIFIED = 1
        DorvolinDbScanned = 1
        BatchState_Completed = 1
        DatabaseBatchState_InExportedReleased = 1
        ''' <summary>Open in a module.</summary>
        InProgress = 2
        KFXSTATE_InProgress = 2
        ''' <summary>Suspended in its module's queue: it waits there until a user opens it.</summary>
        Suspended = 4
        DorvolinDbBatchSuspended = 4
        DorvolinDbStateSuspended = 4
        DorvolinDbStateSuspendedBatch = 4
        DorvolinDbSuspended = 4
        DORVOLIN_DB_SUSPENDED = 4
        DORVOLIN_DB_BATCH_AVAILABLE = 4
        DB_SUSPENDED = 4
        KFXSTATE_Suspended = 4
        ReadyOrSuspended = 5
        DorvolinDbStateReadyOrSuspendedBatch = 5
        ''' <summary>In error (rejected): it goes to the exception queue.</summary>
        [Error] = 8
        DorvolinDbBatchError = 8
        DorvolinDbStateError = 8
        DorvolinDbStateErrorBatch = 8
        DORVOLIN_DB_BATCH_ERROR = 8
        DORVOLIN_DB_ERROR = 8
        DORVOLIN_DBSTATE_ERROR = 8
        DorvolinDbScanError = 8
        DB_ERROR = 8
        DS_REJECTED = 8
        KFXSTATE_Error = 8
        ''' <summary>Through the last module of its batch class.</summary>
        Completed = 16
        KFXSTATE_Completed = 16
        Reserved = 32
        KFXSTATE_Reserved = 32
    End Enum

    ''' <summary>Where a closed batch goes: to the next module of its batch class, to the exception (error) queue, or
    ''' back to the queue of the module that had it.</summary>
    Public Enum DorvolinDbQueue
        [Next] = 0
        DORVOLIN_DBQUEUE_NEXT = 0
        DORVOLIN_DB_QUEUE_ACTIVE = 0
        DorvolinDbQueueReady = 0
        Exception = 1
        DORVOLIN_DB_QUEUE_ERROR = 1
        DorvolinDbQueueError = 1
        Same = 2
        DORVOLIN_DB_QUEUE_AVAILABLE = 2
        DorvolinDbQueueSuspend = 2
    End Enum

    ''' <summary>Which batches a batch list holds: those of a process (module); ordered by priority.</summary>
    Public Enum DorvolinDbFilter
        DORVOLIN_DB_FILTER_PROCESS = 0
        DorvolinDbFilterProcessIdAndPriorityAndState = 1
    End Enum

    Public Interface ILogin2
        Property EnableSecurityBoost As Boolean
        Property SharedUserProfileModel As Boolean
        Property EnableReporting As Boolean
        ReadOnly Property Version As String
        Sub Login(userName As String, password As String)
        ''' <summary>Logs the user in to the module whose ID is uniqueId; an empty user name is the Windows user.</summary>
        Sub ValidateUser(uniqueId As String, showDialog As Boolean, userName As String, password As String)
        ''' <summary>Writes to the host's error log; with raise set, the error is thrown as a COMException.</summary>
        Sub LogError(errorCode1 As Integer, errorCode2 As Integer, errorCode3 As Integer, source As String, lineNumber As Integer, description As String, raise As Boolean)
        Sub Logout()
        ReadOnly Property RuntimeSession As IRuntimeSession
        ''' <summary>The process (module) that the user was validated for.</summary>
        ReadOnly Property ProcessID As Integer
    End Interface

    Public Interface IRuntimeSession
        ''' <summary>Raised when a batch becomes ready in the session's queue.</summary>
        Event BatchAvailable()
        ReadOnly Property UserID As String
        ReadOnly Property UserName As String
        ReadOnly Property StationID As String
        ReadOnly Property ProcessCollection As IProcessCollection
        Function PublishedBatchClassCollection(refresh As Boolean) As IPublishedBatchClassCollection
        Function BatchFieldNamesCollection(refresh As Boolean) As IBatchFieldNamesCollection
        Function BatchFieldValuesCollection(batchFieldName As String) As IBatchFieldValuesCollection
        ''' <summary>Takes a filter (FilterCriteriaList XML) for the session's batch lists; False where it cannot be read.</summary>
        Function SetBatchFilter(filterXml As String) As Boolean
        Function CanFilterOnBatchField() As Boolean
        ''' <summary>The batches of a process in the given states (None: in any state), by priority.</summary>
        Function BatchCollection(filter As DorvolinDbFilter, processId As Integer, state As DorvolinDbState, refresh As Boolean) As IBatchCollection
        ''' <summary>The batches ready, suspended or in error in the session's queue that pass its filter, by priority.</summary>
        Function BatchCollectionFiltered(refresh As Boolean) As IBatchCollection
        ''' <summary>Opens the first ready batch of the session's queue that passes its filter, or gives Nothing.</summary>
        Function NextBatchFilteredGet() As IBatch
    End Interface

    <ComImport(), Guid("D0222B6D-555A-5903-887E-9122BCC15E14"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IBatch
        Inherits Global.ACDB.Batch, Global.ACDB10.Batch
        ReadOnly Property BatchId As Integer
        ''' <summary>The batch's folder of images: its image directory and its ID as 8 hex digits.</summary>
        ReadOnly Property ImageDir As String
        Property CustomStorageString(name As String) As String
        ''' <summary>The folder where a module keeps published data of the batch's class.</summary>
        ReadOnly Property CustomPublishedDataFolder(moduleId As String) As String
        WriteOnly Property Reserved01 As Short
        ''' <summary>The batch's runtime data: its root element holds the Batch element.</summary>
        Function ExtractRuntimeACDataElement(reserved As Integer) As IACDataElement
        ''' <summary>A new document unique ID, counted by the host.</summary>
        Function GenerateDocumentUniqueID2() As Integer
        ''' <summary>Opens the batch in the given process; it fails where the batch is open elsewhere.</summary>
        Sub BatchOpen(processId As Integer)
        Sub BatchClose(state As DorvolinDbState, queue As DorvolinDbQueue, exceptionCode As Integer, exceptionText As String)
        ''' <summary>Closes the batch into the queue of the given module.</summary>
        Sub BatchCloseWithModuleID(moduleId As String, state As DorvolinDbState)
        Sub BatchDelete()
    End Interface

    <ComImport(), Guid("3FD20990-287A-55C4-A5BB-67A5AD359782"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IBatchCollection
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IBatch
    End Interface

    <ComImport(), Guid("1F5F2AAE-44BD-59E4-8F02-E06F8060ED4C"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IProcessCollection
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As Global.ACDB.Process
    End Interface

    Public Interface IPublishedBatchClass
        ReadOnly Property Name As String
    End Interface

    Public Interface IPublishedBatchClassCollection
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IPublishedBatchClass
    End Interface

    Public Interface IBatchFieldNamesCollection
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As String
    End Interface

    Public Interface IBatchFieldValuesCollection
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As String
    End Interface

End Namespace
