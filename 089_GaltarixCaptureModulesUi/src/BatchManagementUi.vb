' Opens a modal batch selection dialog and passes the dialog's requests on to whoever subscribes
' to this class's events. ShowSelectBatchWindow builds the form and attaches four private
' handlers. Each handler re-raises one form event unchanged. Subscribers answer help, filter,
' refresh and field-value requests while the dialog is open. Only an OK result copies the form's
' batch collection back to the caller and yields a batch name.
Imports Galtarix.Capture.BatchData
Imports Galtarix.OEM

Public Class BatchManagementUi

   Public Delegate Sub OnShowHelpEventHandler(topicId As Integer)

   Public Event OnShowHelp As OnShowHelpEventHandler

   Public Delegate Sub OnApplyNewFilterEventHandler(filterdata As BatchFilteringData)

   Public Event OnApplyNewFilter As OnApplyNewFilterEventHandler

   Public Delegate Sub OnRefreshBatchCollectionInfoEventHandler(ByRef batchCollectionInfo As BatchCollectionInfo)

   Public Event OnRefreshBatchCollectionInfo As OnRefreshBatchCollectionInfoEventHandler

   Public Delegate Sub OnGetBatchFieldValuesCollectionEventHandler(batchFieldName As String, ByRef values As List(Of String))

   Public Event OnGetBatchFieldValuesCollection As OnGetBatchFieldValuesCollectionEventHandler

   Public Function ShowSelectBatchWindow(ByRef batchCollectionInfo As BatchCollectionInfo, _
      filterData As BatchFilteringData, _
      batchFieldNames As List(Of String), _
      publishedBatchClasses As List(Of String), _
      moduleId As String, _
                                                        owner As IWin32Window, _
      regRoot As String, _
                                          oem As IOEM_BaseRichClient) As String
      ' The Using block disposes the form whether or not the user confirms, so its results must be
      ' read inside the block.
      Using frmST As New FrmBatchSelect(batchCollectionInfo, _
         filterData, batchFieldNames, _
         publishedBatchClasses, _
         moduleId, _
         oem.MsgBoxTitle, _
         regRoot)

         AddHandler frmST.ShowHelp, AddressOf HandleShowHelp
         AddHandler frmST.ApplyNewFilter, AddressOf HandleApplyNewFilter
         AddHandler frmST.RefreshBatchCollectionInfo, AddressOf HandleRefreshBatchCollectionInfo
         AddHandler frmST.GetBatchFieldValuesCollection, AddressOf HandleGetBatchFieldValuesCollection
         ' On any result other than OK, the caller's batchCollectionInfo is left as passed in and
         ' Nothing is returned.
         If frmST.ShowDialog(owner) = DialogResult.OK Then
            batchCollectionInfo = frmST.BatchCollectionInfo
            Return frmST.SelectedBatchName
         End If
      End Using
      Return Nothing
   End Function

   Private Sub HandleApplyNewFilter(filterData As BatchFilteringData)
      RaiseEvent OnApplyNewFilter(filterData)
   End Sub

   Private Sub HandleShowHelp(topicId As Integer)
      RaiseEvent OnShowHelp(topicId)
   End Sub

   ''' <summary>
   ''' ByRef lets a subscriber replace the collection, and the new instance travels back to the form
   ''' through this chain.
   ''' </summary>
   Private Sub HandleRefreshBatchCollectionInfo(ByRef batchCollectionInfo As BatchCollectionInfo)
      RaiseEvent OnRefreshBatchCollectionInfo(batchCollectionInfo)
   End Sub

   Private Sub HandleGetBatchFieldValuesCollection(batchFieldName As String, ByRef values As List(Of String))
      RaiseEvent OnGetBatchFieldValuesCollection(batchFieldName, values)
   End Sub

End Class
