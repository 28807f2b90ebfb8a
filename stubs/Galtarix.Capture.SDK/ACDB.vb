' Stand-in for the capture host's COM library ACDB (and its later revisions ACDB10 and ACDB_10_2_PageCount): a batch as
' the host's batch lists show it, the batch lists and the host's processes (the modules that batches queue for). The
' host hands them out as COM objects; their lists count from 1. Also the batch states of the host's batch selection
' (Galtarix.Capture.BatchSelect).
Imports Galtarix.Capture.SDK.CustomModule

Namespace ACDB

    <ComImport(), Guid("8DAB7C37-DDD8-55BD-81DE-376C78FFA8A3"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface Batch
        ReadOnly Property Name As String
        ReadOnly Property BatchClassName As String
        ReadOnly Property ExternalBatchID As Integer
        ReadOnly Property CreateDate As String
        ReadOnly Property DocumentCount As Integer
        ReadOnly Property Priority As Integer
        ''' <summary>The process (module) whose queue holds the batch.</summary>
        ReadOnly Property ProcessID As Integer
        ReadOnly Property StationID As String
        ReadOnly Property State As DorvolinDbState
        ''' <summary>The batch's setup data: its batch class, document classes, form types and folder classes.</summary>
        Function ExtractSetupACDataElement(reserved As Integer) As Global.DBLiteOpt.ACDataElement
    End Interface

    <ComImport(), Guid("65AE392D-77C2-5A67-B8B1-2A7111D12057"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface BatchCollection
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As Batch
    End Interface

    <ComImport(), Guid("D43F796B-7719-5952-9AB1-05C39346C2E5"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface Process
        ReadOnly Property ProcessID As Integer
        ReadOnly Property Name As String
    End Interface

    <ComImport(), Guid("F1D7142C-7B44-5741-8797-C8F20CC7CFDF"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ProcessCollection
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As Process
    End Interface

End Namespace

Namespace ACDB10

    <ComImport(), Guid("CA091149-DB1B-544D-83C0-CC8A3B68F82C"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface Batch
        ''' <summary>The value of the batch field that the session's filter names.</summary>
        ReadOnly Property BatchFieldValue As String
        ReadOnly Property HasError As Boolean
        ReadOnly Property ScanStationID As String
        ReadOnly Property ScanUser As String
    End Interface

    <ComImport(), Guid("6144FA18-919B-5A77-A561-CD79B534FB46"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface BatchCollection
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As Batch
    End Interface

End Namespace

Namespace ACDB_10_2_PageCount

    <ComImport(), Guid("1EC440E1-E3B3-5F6E-AA5E-96A448BAED07"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface Batch
        ReadOnly Property PageCount As Integer
    End Interface

End Namespace

Namespace Galtarix.Capture.BatchSelect

    ''' <summary>A batch's state as the host's batch selection shows it (the values of DorvolinDbState).</summary>
    Public Enum eBatchState
        BatchState_Ready = 1
        BatchState_InProgress = 2
        BatchState_Suspended = 4
        BatchState_Error = 8
        BatchState_Completed = 16
        BatchState_Reserved = 32
    End Enum

End Namespace
