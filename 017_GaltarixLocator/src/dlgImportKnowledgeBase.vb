''' <summary>
''' Displays a list of existing Knowledge Bases to choose from to be imported into the integration.
''' </summary>
Public Class dlgImportKnowledgeBase

   Private Const HELP_CONTEXT_ID As Integer = 2016

   Private m_oProject As Galtarix.Cascade.Project.CscProject
   Private m_oGlobalKnowledgeBaseFolder As String
   Private m_trainableExtractionMethod As Galtarix.Cascade.Project.ICscTrainableExtractionMethod
   Private m_Fileextension As String

   Public Sub New()
      InitializeComponent()
   End Sub

   ''' <summary>
   ''' Kept in each row's Tag so that sorting, selecting and importing can reach the file and its
   ''' loaded info. Exactly one of KBInfo and ErrMsg is set, depending on which constructor was
   ''' used.
   ''' </summary>
   Private Class ListViewItemTag
      Private m_FInfo As System.IO.FileInfo
      Private m_KBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
      Private m_ErrMsg As String

      Public Sub New(ByVal FInfo As System.IO.FileInfo, ByVal KBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo)
         m_FInfo = FInfo
         m_KBInfo = KBInfo
      End Sub

      ''' <summary>
      ''' Used for files whose info failed to load. KBInfo stays Nothing and the loader's message is
      ''' kept for display.
      ''' </summary>
      Public Sub New(ByVal FInfo As System.IO.FileInfo, ByVal ErrMsg As String)
         m_FInfo = FInfo
         m_ErrMsg = ErrMsg
      End Sub

      Public ReadOnly Property FileInfo() As System.IO.FileInfo
         Get
            Return m_FInfo
         End Get
      End Property

      Public ReadOnly Property KBInfo() As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
         Get
            Return m_KBInfo
         End Get
      End Property

      Public ReadOnly Property ErrMsg() As String
         Get
            Return m_ErrMsg
         End Get
      End Property
   End Class

   ''' <summary>
   ''' Sort order for both lists. Column clicks change col and Sorting on the instance the list
   ''' already holds, so the list must be told to Sort afterwards.
   ''' </summary>
   Public Class ListViewItemComparer
      Implements IComparer

      Friend col As Integer
      Friend Sorting As SortOrder

      Public Sub New()
         col = 0
         Sorting = Windows.Forms.SortOrder.Ascending
      End Sub

      Public Sub New(ByVal column As Integer)
         col = column
         Sorting = Windows.Forms.SortOrder.Ascending
      End Sub

      ''' <summary>
      ''' Descending order is produced by swapping the two items before comparing, so every column
      ''' branch below only has to implement ascending order.
      ''' </summary>
      Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

         Dim returnVal As Integer
         Dim itmX As ListViewItem
         Dim itmY As ListViewItem
         If Sorting = Windows.Forms.SortOrder.Ascending Then
            itmX = CType(x, ListViewItem)
            itmY = CType(y, ListViewItem)
         Else
            itmX = CType(y, ListViewItem)
            itmY = CType(x, ListViewItem)
         End If

         Dim itmTagX As ListViewItemTag
         Dim itmTagY As ListViewItemTag
         Select Case col
            Case 0, 1
               returnVal = [String].Compare(itmX.Text, itmY.Text)
            ' Dates are compared through the FileInfo kept in the tag rather than through the
            ' displayed "g" text, which would not sort chronologically as a string.
            Case 2
               itmTagX = CType(itmX.Tag, ListViewItemTag)
               itmTagY = CType(itmY.Tag, ListViewItemTag)
               If itmTagX.FileInfo.LastWriteTime < itmTagY.FileInfo.LastWriteTime Then
                  returnVal = -1
               ElseIf itmTagX.FileInfo.LastWriteTime > itmTagY.FileInfo.LastWriteTime Then
                  returnVal = 1
               Else
                  returnVal = 0
               End If
            ' Rows whose info could not be loaded have no KBInfo, so their sample count is treated
            ' as 0 and they sort before every loaded knowledge base in ascending order.
            Case 3
               itmTagX = CType(itmX.Tag, ListViewItemTag)
               itmTagY = CType(itmY.Tag, ListViewItemTag)
               Dim x1 As Integer
               Dim y1 As Integer
               If Not itmTagX.KBInfo Is Nothing Then
                  x1 = itmTagX.KBInfo.DocumentCount
               End If
               If Not itmTagY.KBInfo Is Nothing Then
                  y1 = itmTagY.KBInfo.DocumentCount
               End If
               If x1 < y1 Then
                  returnVal = -1
               ElseIf x1 > y1 Then
                  returnVal = 1
               Else
                  returnVal = 0
               End If
            ' Type and owner are compared as plain display text. Rows whose info could not be loaded
            ' end before the type cell, and rows of another type one cell short, so a missing cell
            ' is compared as empty.
            Case 4, 5
               Dim textX As String = ""
               Dim textY As String = ""
               If col < itmX.SubItems.Count Then textX = itmX.SubItems(col).Text
               If col < itmY.SubItems.Count Then textY = itmY.SubItems(col).Text
               returnVal = [String].Compare(textX, textY)
         End Select

         Return returnVal
      End Function
   End Class

   ''' <summary>
   ''' Add a public ShowHelp Event
   ''' </summary>
   Public Event ShowHelp(ByVal topicId As Integer)


   ''' <summary>
   ''' Show import KB dialog 
   ''' </summary>
   Public Function ShowImportDialog(ByVal oProject As Galtarix.Cascade.Project.CscProject, ByVal trainableExtractionMethod As Galtarix.Cascade.Project.ICscTrainableExtractionMethod, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
      ' Returns True only when the dialog closes with OK, which the Import button sets even if
      ' single imports were declined or failed.
      m_oProject = oProject
      m_trainableExtractionMethod = trainableExtractionMethod
      ' The global folder is the entry executable's folder plus "\KnowledgeBase". For example,
      ' C:\App\Main.exe gives C:\App\KnowledgeBase.
      m_oGlobalKnowledgeBaseFolder = System.Reflection.Assembly.GetEntryAssembly().Location
      ' The extension is stored with its leading dot for the browse filter. For example, "xyz"
      ' becomes ".xyz".
      m_Fileextension = "." & trainableExtractionMethod.DefaultKBFileExtension
      '   strip off filename and add \KnowledgeBase
      m_oGlobalKnowledgeBaseFolder = m_oGlobalKnowledgeBaseFolder.Substring(0, m_oGlobalKnowledgeBaseFolder.LastIndexOf("\"))
      m_oGlobalKnowledgeBaseFolder &= "\KnowledgeBase"

      FillKBList()

      '   clear the list of previously selected KBs and deactivate the Select and Remove buttons
      Me.lviewSelKBs.Items.Clear()
      ' The selection list gets a fresh comparer on each show, so its sort column and order start
      ' at name ascending. The top list keeps whatever comparer it already has.
      Me.lviewSelKBs.ListViewItemSorter = New ListViewItemComparer(0)
      Me.btnSelect.Enabled = False
      Me.btnRemove.Enabled = False

      If ShowDialog(oParent) = System.Windows.Forms.DialogResult.OK Then
         Return True
      Else
         Return False
      End If
   End Function

   ''' <summary>
   ''' Compiles the list of all existing Knowledge Bases of the proper type. This list is initially displayed in the top list.
   ''' </summary>
   ''' <remarks>
   ''' The top list is initially empty. All Knowledge Bases with the proper extension (see DefaultKBFileExtension) are added to the top list.
   ''' </remarks>
   Private Sub FillKBList()
      Me.lviewKnowledgeBases.Items.Clear()

      If Me.lviewKnowledgeBases.ListViewItemSorter Is Nothing Then
         Me.lviewKnowledgeBases.ListViewItemSorter = New ListViewItemComparer(0)
      End If

      Dim KbFdir As New System.IO.DirectoryInfo(m_oGlobalKnowledgeBaseFolder)
      If KbFdir.Exists Then
         '   Add all KB files to the list
         Dim KbFiles() As System.IO.FileInfo = KbFdir.GetFiles("*." & m_trainableExtractionMethod.DefaultKBFileExtension)
         Dim oKnowledgeBaseInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
         Dim oKbFileinfo As System.IO.FileInfo
         Dim lviKnowledgeBase As System.Windows.Forms.ListViewItem
         Dim KbLicenseString As String
         For i As Integer = 0 To KbFiles.GetLength(0) - 1
            oKbFileinfo = KbFiles(i)
            oKnowledgeBaseInfo = New Galtarix.Cascade.Project.CscKnowledgeBaseInfo
            lviKnowledgeBase = Nothing
            Try
               ' Info is loaded before the row is created. A file that cannot be read therefore
               ' reaches the handler with no row yet and is listed once as an error row.
               oKnowledgeBaseInfo.LoadInfo(oKbFileinfo.FullName)
               lviKnowledgeBase = New System.Windows.Forms.ListViewItem(oKbFileinfo.Name)
               Me.lviewKnowledgeBases.Items.Add(lviKnowledgeBase)
               KbLicenseString = Galtarix.locator.GetKBLicenseInfoString(oKnowledgeBaseInfo, m_trainableExtractionMethod)
               lviKnowledgeBase.SubItems.Add(KbLicenseString)
               lviKnowledgeBase.SubItems.Add(oKbFileinfo.LastWriteTime.ToString("g"))
               lviKnowledgeBase.SubItems.Add(oKnowledgeBaseInfo.DocumentCount.ToString)
               ' The type column and icon are only filled when the knowledge base's type equals
               ' the extraction method's name.
               If oKnowledgeBaseInfo.KnowledgeBaseType = m_trainableExtractionMethod.Name Then
                  lviKnowledgeBase.ImageIndex = 0
                  lviKnowledgeBase.SubItems.Add(My.Resources.dlgImportKnowledgeBase_lng.TypeTrainable)
               End If
               lviKnowledgeBase.SubItems.Add(oKnowledgeBaseInfo.Owner)
               lviKnowledgeBase.Tag = New ListViewItemTag(oKbFileinfo, oKnowledgeBaseInfo)
            Catch x As Exception
               Dim strErrMsg As String = x.Message
               ' A row that was already added before the exception is left as it is, so one file
               ' never produces two rows.
               If lviKnowledgeBase Is Nothing Then
                  lviKnowledgeBase = New System.Windows.Forms.ListViewItem(oKbFileinfo.Name)
                  Me.lviewKnowledgeBases.Items.Add(lviKnowledgeBase)
                  lviKnowledgeBase.SubItems.Add(oKbFileinfo.LastWriteTime.ToString("g"))
                  lviKnowledgeBase.SubItems.Add("?")
                  lviKnowledgeBase.SubItems.Add(strErrMsg)
                  lviKnowledgeBase.Tag = New ListViewItemTag(oKbFileinfo, strErrMsg)
               End If
            End Try
         Next
      End If
   End Sub

   ''' <summary>
   ''' Imports a knowledge base into the project.
   ''' </summary>
   ''' <remarks>
   ''' Copies the file to the project's knowledge base folder and uses the knowledge base, unless there's another knowledge base of the same name already and the user decides against over-writing.
   ''' </remarks>
   Private Sub ImportKnowledgeBase(ByVal oKBFileinfo As System.IO.FileInfo, _
                                   ByVal oKnowledgeBaseInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo)

      ' The target keeps the source file name, so an import replaces any project knowledge base
      ' with the same file name.
      Dim strProjectKbFolder As String = GetKnowledgeBaseFolder(m_oProject)
      Dim strDestinationKbFilePath As String = System.IO.Path.Combine(strProjectKbFolder, oKBFileinfo.Name)

      If Not System.IO.Directory.Exists(strProjectKbFolder) Then
         System.IO.Directory.CreateDirectory(strProjectKbFolder)
      End If

      '   Check the KB file isn't already in the project's KB folder. 
      If String.Compare(strDestinationKbFilePath, oKBFileinfo.FullName, True) = 0 Then
         MsgBox(String.Format(My.Resources.dlgImportKnowledgeBase_lng.CannotImportSameFile, strDestinationKbFilePath), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Galtarix.Shared.modMain.AppTitle)
         Exit Sub
      End If

      Dim oNewFileInfo As New System.IO.FileInfo(strDestinationKbFilePath)
      If (oNewFileInfo.Exists) Then
         Try
            '   If the project already contains knowledge bases of the same name, ask user whether to over-write
            Dim oExistingKnowledgeBaseInfo As New Galtarix.Cascade.Project.CscKnowledgeBaseInfo
            oExistingKnowledgeBaseInfo.LoadInfo(oNewFileInfo.FullName)
            If Not dlgAskKBReplace.AskToReplaceKB(oNewFileInfo, oExistingKnowledgeBaseInfo, oKBFileinfo, oKnowledgeBaseInfo, Me) Then
               Exit Sub
            End If
            '   If the user does want to replace, check if the old knowledge base is already in use by any extractor
            If Me.IsKnowledgeBaseInUse(oExistingKnowledgeBaseInfo) Then
               '   If it is, remove it from the extractor
               RemoveKnowledgeBase(oExistingKnowledgeBaseInfo)
            End If
         Catch Ex As Exception
            '   we failed to load the old file, thus we just replace it
         End Try
      End If

      '   copy the KB to the project's KB folder
      Try
         ' Overwrite is allowed because replacing was already confirmed above, or the old file was
         ' unreadable.
         oKBFileinfo.CopyTo(strDestinationKbFilePath, True)
         ' Info is reloaded from the copy so that its FileName points into the project folder
         ' rather than at the source file.
         oKnowledgeBaseInfo = New Galtarix.Cascade.Project.CscKnowledgeBaseInfo
         oKnowledgeBaseInfo.LoadInfo(oNewFileInfo.FullName)
      Catch Ex As Exception
         ' On a failed copy nothing is attached, and the import loop goes on with the next entry.
         MsgBox(String.Format(My.Resources.dlgImportKnowledgeBase_lng.ErrorImportKB, strDestinationKbFilePath), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Galtarix.Shared.modMain.AppTitle)
         Exit Sub
      End Try

      Call UseKnowledgeBase(oKnowledgeBaseInfo)
   End Sub

   ''' <summary>
   ''' Sort of a wrapper around ICscTrainableExtractionMethod.UseKnowledgeBase. Passes the file name without its path.
   ''' </summary>
   Private Sub UseKnowledgeBase(ByVal oKBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo)
      ' Only the file name is passed to the extractor. For example, C:\Proj\KB\a.xyz gives a.xyz,
      ' and a name without "\" stays whole because LastIndexOf returns -1.
      Dim strKbFileName As String = oKBInfo.FileName
      strKbFileName = strKbFileName.Substring(strKbFileName.LastIndexOf("\") + 1)

      Try
         ' Check if the KB is of a type supported by the selected extractor.
         If Not m_trainableExtractionMethod Is Nothing AndAlso oKBInfo.KnowledgeBaseType = m_trainableExtractionMethod.Name Then
            m_trainableExtractionMethod.UseKnowledgeBase(strKbFileName)
         End If
      Catch ex As Exception
         ' Errors are shown and not rethrown, so one failing knowledge base does not stop the
         ' remaining imports.
         MsgBox(String.Format(My.Resources.dlgImportKnowledgeBase_lng.CannotUseKB, strKbFileName, ex.Message), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Galtarix.Shared.modMain.AppTitle)
      End Try
   End Sub

   ''' <summary>
   ''' Checks whether the selected extractor already uses a knowledge base of this name.
   ''' </summary>
   ''' <returns>True if knowledge base is already in use</returns>
   Private Function IsKnowledgeBaseInUse(ByVal oKBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo) As Boolean
      ' Check if the KB is of a type supported by the selected extractor.
      If Not m_trainableExtractionMethod Is Nothing AndAlso oKBInfo.KnowledgeBaseType = m_trainableExtractionMethod.Name Then
         For i As Integer = 0 To m_trainableExtractionMethod.UsedKnowledgeBaseCount - 1
            Dim oldKbName As String = m_trainableExtractionMethod.UsedKnowledgeBaseName(i)
            If [String].Compare(oldKbName, oKBInfo.Name, True) = 0 Then
               Return True
            End If
         Next
      End If
      Return False
   End Function

   ''' <summary>
   ''' Sort of a wrapper around ICscTrainableExtractionMethod.RemoveKnowledgeBase. Mostly to properly create the file name.
   ''' </summary>
   Private Sub RemoveKnowledgeBase(ByVal oKBInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo)
      ' Same name stripping as in UseKnowledgeBase, so removing and using address the extractor by
      ' the same file name.
      Dim strKbFileName As String = oKBInfo.FileName
      strKbFileName = strKbFileName.Substring(strKbFileName.LastIndexOf("\") + 1)

      ' Check if the KB is of a type supported by the selected extractor.
      Try
         If Not m_trainableExtractionMethod Is Nothing AndAlso oKBInfo.KnowledgeBaseType = m_trainableExtractionMethod.Name Then
            m_trainableExtractionMethod.RemoveKnowledgeBase(strKbFileName)
         End If
      Catch ex As Exception
         MsgBox(String.Format(My.Resources.dlgImportKnowledgeBase_lng.CannotRemoveKB, strKbFileName, ex.Message), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Galtarix.Shared.modMain.AppTitle)
      End Try
   End Sub


#Region " lviewKnowledgeBases Events "

   ''' <summary>
   ''' Activate select button once the top list has got a selection.
   ''' </summary>
   Private Sub lviewKnowledgeBases_SelectedIndexChanged(ByVal sender As Object, _
                                                        ByVal e As System.EventArgs) _
                                                        Handles lviewKnowledgeBases.SelectedIndexChanged
      If Me.lviewKnowledgeBases.SelectedItems.Count > 0 Then
         Me.btnSelect.Enabled = True
      Else
         Me.btnSelect.Enabled = False
      End If
   End Sub

   ''' <summary>
   ''' Enable sort function for listview for clicked column
   ''' </summary>
   Private Sub lviewKnowledgeBases_ColumnClick(ByVal sender As Object, _
                                               ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
                                               Handles lviewKnowledgeBases.ColumnClick
      ' Get the new sorting column. 
      Dim new_sorting_comparer As ListViewItemComparer
      new_sorting_comparer = CType(Me.lviewKnowledgeBases.ListViewItemSorter, ListViewItemComparer)
      If Not new_sorting_comparer Is Nothing Then
         ' Clicking a new column keeps the current direction, and clicking the same column again
         ' toggles it.
         If new_sorting_comparer.col <> e.Column Then
            ' New sort column.
            new_sorting_comparer.col = e.Column
         Else
            ' Same sort column. Toggle sorting order
            If new_sorting_comparer.Sorting = SortOrder.Ascending Then
               new_sorting_comparer.Sorting = Windows.Forms.SortOrder.Descending
            Else
               new_sorting_comparer.Sorting = Windows.Forms.SortOrder.Ascending
            End If
         End If
      End If

      ' Sort.
      Me.lviewKnowledgeBases.Sort()
   End Sub

   ''' <summary>
   ''' Select a item by double clicking on it
   ''' </summary>
   Private Sub lviewKnowledgeBases_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lviewKnowledgeBases.DoubleClick
      SelectCurrentItem()
   End Sub


#End Region

#Region " lviewSelKBs Events "

   ''' <summary>
   ''' Change Remove Button to active state when a item in the selection list is selected
   ''' </summary>
   Private Sub lviewSelKBs_SelectedIndexChanged(ByVal sender As Object, _
                                                ByVal e As System.EventArgs) _
                                                Handles lviewSelKBs.SelectedIndexChanged
      If Me.lviewSelKBs.SelectedItems.Count > 0 Then
         Me.btnRemove.Enabled = True
      Else
         Me.btnRemove.Enabled = False
      End If
   End Sub

   ''' <summary>
   ''' Remove double clicked item from selection list
   ''' </summary>
   Private Sub lviewSelKBs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lviewSelKBs.DoubleClick
      RemoveCurrentItem()
   End Sub

   ''' <summary>
   ''' Enable Sort functions for Selection list on clicked column
   ''' </summary>
   Private Sub lviewSelKBs_ColumnClick(ByVal sender As Object, _
                                          ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
                                       Handles lviewSelKBs.ColumnClick

      ' Get the new sorting column. 
      Dim new_sorting_comparer As ListViewItemComparer
      new_sorting_comparer = CType(Me.lviewSelKBs.ListViewItemSorter, ListViewItemComparer)
      If Not new_sorting_comparer Is Nothing Then
         If new_sorting_comparer.col <> e.Column Then
            ' New sort column.
            new_sorting_comparer.col = e.Column
         Else
            ' Same sort column. Toggle sorting order
            If new_sorting_comparer.Sorting = SortOrder.Ascending Then
               new_sorting_comparer.Sorting = Windows.Forms.SortOrder.Descending
            Else
               new_sorting_comparer.Sorting = Windows.Forms.SortOrder.Ascending
            End If
         End If
      End If

      ' Sort.
      Me.lviewSelKBs.Sort()
   End Sub


#End Region


#Region "needed procdures"
   ''' <summary>
   ''' Select a item out of the import List
   ''' </summary>
   Private Sub SelectCurrentItem()
      ' The lists are single-select, so at most one item can be selected here.
      If Me.lviewKnowledgeBases.SelectedItems.Count = 1 Then
         Dim itmTag As ListViewItemTag = CType(Me.lviewKnowledgeBases.SelectedItems.Item(0).Tag, ListViewItemTag)
         ' A row whose info could not be loaded shows its error and is not taken into the import
         ' list, as Browse does with such a file.
         If Not itmTag.KBInfo Is Nothing Then
            AddItemToSelectedList(itmTag.FileInfo, itmTag.KBInfo)
         End If
      End If
      ' Select stays disabled until the top-list selection changes again, which stops the same
      ' click from being repeated.
      Me.btnSelect.Enabled = False
   End Sub

   ''' <summary>
   '''  Removes a item from the Selected importlist
   ''' </summary>
   Private Sub RemoveCurrentItem()
      If Me.lviewSelKBs.SelectedItems.Count = 1 Then
         Me.lviewSelKBs.SelectedItems.Item(0).Remove()
      End If
      Me.btnSelect.Enabled = True
   End Sub

   ''' <summary>
   ''' Adds Selectet Item from top list to bottom one
   ''' </summary>
   Private Sub AddItemToSelectedList(ByVal oKBFileinfo As System.IO.FileInfo, _
                                     ByVal oKnowledgeBaseInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo)

      '   Check whether the selected KB isn't already in the list of KBs to be imported
      Dim i As Integer
      ' A file already in the import list, matched by full path, is ignored. This covers picking
      ' it twice or browsing to a file that is already listed.
      For i = 0 To Me.lviewSelKBs.Items.Count - 1
         If CType(Me.lviewSelKBs.Items(i).Tag, ListViewItemTag).FileInfo.FullName = oKBFileinfo.FullName Then
            '   If it is already on the import list, do nothing ...
            Exit Sub
         End If
      Next

      '   ... otherwise add it to the list of KBs to be imported
      Dim lviImportKB As New System.Windows.Forms.ListViewItem(oKBFileinfo.Name)
      Me.lviewSelKBs.Items.Add(lviImportKB)

      Dim KbLicenseString As String = GetKBLicenseInfoString(oKnowledgeBaseInfo, m_trainableExtractionMethod)
      lviImportKB.SubItems.Add(KbLicenseString)
      lviImportKB.SubItems.Add(oKBFileinfo.LastWriteTime.ToString("g"))
      lviImportKB.SubItems.Add(oKnowledgeBaseInfo.DocumentCount.ToString)
      If oKnowledgeBaseInfo.KnowledgeBaseType = m_trainableExtractionMethod.Name Then
         lviImportKB.ImageIndex = 0
         lviImportKB.SubItems.Add(My.Resources.dlgImportKnowledgeBase_lng.TypeTrainable)
      End If

      lviImportKB.SubItems.Add(oKnowledgeBaseInfo.Owner)
      lviImportKB.Tag = New ListViewItemTag(oKBFileinfo, oKnowledgeBaseInfo)
   End Sub
#End Region

#Region " btnSelect Events"

   ''' <summary>
   ''' Select current Item in List of availble Kbs
   ''' </summary>
   Private Sub btnSelect_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles btnSelect.Click
      SelectCurrentItem()
   End Sub

#End Region

#Region " btnRemove Events"

   ''' <summary>
   ''' Remove current Item in List of SelectedKbs
   ''' </summary>
   Private Sub btnRemove_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles btnRemove.Click
      RemoveCurrentItem()
   End Sub

#End Region

#Region " btnCancel Events"

   ''' <summary>
   ''' Close Window on Cancel
   ''' </summary>
   Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles btnCancel.Click
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.Close()
   End Sub

#End Region

#Region " btnImport Events"

   ''' <summary>
   ''' Import all Knowledge Bases of the selection list
   ''' </summary>
   Private Sub btnImport_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles btnImport.Click
      Me.Cursor = Cursors.WaitCursor
      Dim i As Integer
      ' Imports run in the list's current display order. Each ImportKnowledgeBase call reports its
      ' own failures, so the loop always finishes.
      For i = 0 To Me.lviewSelKBs.Items.Count - 1
         Dim oInfofromListViewItem As ListViewItemTag = CType(Me.lviewSelKBs.Items(i).Tag, ListViewItemTag)
         ImportKnowledgeBase(oInfofromListViewItem.FileInfo, oInfofromListViewItem.KBInfo)
      Next
      Me.Cursor = Cursors.Default
      ' OK is returned regardless of how many single imports succeeded.
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.Close()
   End Sub

#End Region

#Region " btnBrowse Events"

   ''' <summary>
   ''' Browse for a Knowledge Base file and add it to the selection list
   ''' </summary>
   Private Sub btnBrowse_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnBrowse.Click
      Dim strNewKbFilePath As String
      Dim strFilter As String = ""
      With OpenFileDialog1
         .Title = My.Resources.dlgImportKnowledgeBase_lng.BrowseKBTitle
         '   preset filename to "" - otherwise OpenFileDialog will open in "My Documents"
         .FileName = ""
         ' A typed filter entry is only added when the method's display name matches one of the
         ' known resource names. Otherwise only the all-files filter is offered.
         Select Case m_trainableExtractionMethod.DisplayName
            Case My.Resources.dlgImportKnowledgeBase_lng.AmountKBFiles
               strFilter = My.Resources.dlgImportKnowledgeBase_lng.AmountKBFiles & " (*" & m_Fileextension & ")|*" & m_Fileextension & "|"
            Case My.Resources.dlgImportKnowledgeBase_lng.InvoiceKBFiles
               strFilter = My.Resources.dlgImportKnowledgeBase_lng.InvoiceKBFiles & " (*" & m_Fileextension & ")|*" & m_Fileextension & "|"
            Case My.Resources.dlgImportKnowledgeBase_lng.TableKBFiles
               strFilter = My.Resources.dlgImportKnowledgeBase_lng.TableKBFiles & " (*" & m_Fileextension & ")|*" & m_Fileextension & "|"
            Case My.Resources.dlgImportKnowledgeBase_lng.OrderKBFiles
               strFilter = My.Resources.dlgImportKnowledgeBase_lng.OrderKBFiles & " (*" & m_Fileextension & ")|*" & m_Fileextension & "|"
            Case My.Resources.dlgImportKnowledgeBase_lng.TrainableKBFiles
               strFilter = My.Resources.dlgImportKnowledgeBase_lng.TrainableKBFiles & " (*" & m_Fileextension & ")|*" & m_Fileextension & "|"
         End Select

         ' The resulting filter has the form "Name (*.xyz)|*.xyz|All files (*.*)|*.*". Each entry
         ' is a text and pattern pair separated by "|".
         strFilter &= My.Resources.dlgImportKnowledgeBase_lng.AllFiles & " (*.*)|*.*"
         .Filter = strFilter
         If .ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
         End If
         strNewKbFilePath = .FileName
      End With

      Dim oKBFileinfo As New System.IO.FileInfo(strNewKbFilePath)
      Dim oKnowledgeBaseInfo As Galtarix.Cascade.Project.CscKnowledgeBaseInfo
      ' A file whose info cannot be loaded is reported and not added to the import list.
      Try
         oKnowledgeBaseInfo = New Galtarix.Cascade.Project.CscKnowledgeBaseInfo
         oKnowledgeBaseInfo.LoadInfo(oKBFileinfo.FullName)
         AddItemToSelectedList(oKBFileinfo, oKnowledgeBaseInfo)
      Catch Ex As Exception
         MsgBox(String.Format(My.Resources.dlgImportKnowledgeBase_lng.CannotLoadKB, oKBFileinfo.Name, Ex.Message), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Galtarix.Shared.modMain.AppTitle)
      End Try
   End Sub

#End Region

#Region " Help functionality Events "

   ''' <summary>
   ''' Call Help function
   ''' </summary>
   Private Sub btnHelp_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles btnHelp.Click
      Me.Help()
   End Sub

   ''' <summary>
   ''' Keydown event of this form, shows help if F1 is pressed
   ''' </summary>
   Private Sub dlgImportKnowledgeBase_KeyDown(ByVal sender As System.Object, _
                                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                                Handles Me.KeyDown
      ' Help requested?
      If e.KeyCode = Keys.F1 Then
         ' F1 reaches the form even when a list has focus, because KeyPreview is set in the
         ' designer.
         Me.Help()
      End If
   End Sub

   ''' <summary>
   ''' Fires the ShowHelp event
   ''' </summary>
   Private Sub Help()
      ' The dialog shows no help itself. The owner must handle ShowHelp to show the topic for this
      ' context id.
      RaiseEvent ShowHelp(HELP_CONTEXT_ID)
   End Sub

#End Region

End Class
