Imports Galtarix.Capture.SDK.CustomModule

''' <summary>
''' The batches that the batch-open window lists: the info of each batch (clsACBatchInfo) by batch name, in name
''' order, and the batches themselves, so that the one chosen by its name can be opened.
''' </summary>
Public Class BatchCollectionInfo

    Private ReadOnly _batches As New Dictionary(Of String, IBatch)

    Public ReadOnly Property BatchInfos As New SortedList(Of String, clsACBatchInfo)

    Public ReadOnly Property CanFilterOnBatchField As Boolean

    Public Sub New(batchCollection As IBatchCollection, processCollection As IProcessCollection, canFilterOnBatchField As Boolean)
        Me.CanFilterOnBatchField = canFilterOnBatchField
        ' The batch collection is indexed from 1; Index keeps the order in which the host listed the batches.
        For i As Integer = 1 To batchCollection.Count
            Dim batch As IBatch = batchCollection.Item(i)
            Dim info As New clsACBatchInfo(batch, canFilterOnBatchField, processCollection)
            info.Index = i
            BatchInfos(info.Name) = info
            _batches(info.Name) = batch
        Next
    End Sub

    Public Function GetBatchCount() As Integer
        Return BatchInfos.Count
    End Function

    ''' <summary>The batch of that name, or Nothing (also for an empty name: no batch was chosen).</summary>
    Public Function GetBatch(batchName As String) As IBatch
        Dim batch As IBatch = Nothing
        If Not String.IsNullOrEmpty(batchName) Then _batches.TryGetValue(batchName, batch)
        Return batch
    End Function

End Class
