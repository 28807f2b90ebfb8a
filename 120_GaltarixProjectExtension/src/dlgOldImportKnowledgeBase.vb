' Shows a modal dialog that imports knowledge base files into the current project and attaches
' each one to the extraction method of the selected class that matches its type. ShowImportDialog
' stores the project and class and looks up the amount, date and order extraction methods among
' the class's locators. It then lists the files found in a KnowledgeBase folder beside the entry
' executable and shows the dialog. The user moves entries into a second list, either from that
' list or through the browse button, and every row carries a ListViewItemTag with the file and its
' loaded info. On Import, each selected file is copied into the project's knowledge base folder,
' replacing a same-named file only after the user confirms, and is then attached through
' UseKnowledgeBase.
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.Project

Public Class dlgOldImportKnowledgeBase

#Region "private classes"
    ''' <summary>
    ''' Pairs a listed file with either its loaded knowledge base info or the message from a failed
    ''' load. Each constructor sets only one of the two, so the other stays Nothing.
    ''' </summary>
    Private Class ListViewItemTag

        Private m_FInfo As IO.FileInfo
        Private m_KBInfo As CscKnowledgeBaseInfo
        Private m_ErrMsg As String

        Sub New(ByVal FInfo As IO.FileInfo, ByVal KBInfo As CscKnowledgeBaseInfo)
            m_FInfo = FInfo
            m_KBInfo = KBInfo
        End Sub

        ''' <summary>
        ''' Used for rows whose info could not be loaded. KBInfo stays Nothing, which is how
        ''' SelectCurrentItem refuses these rows and why the comparer treats their document count as
        ''' 0.
        ''' </summary>
        Sub New(ByVal FInfo As IO.FileInfo, ByVal ErrMsg As String)
            m_FInfo = FInfo
            m_ErrMsg = ErrMsg
        End Sub

        ReadOnly Property FileInfo() As IO.FileInfo
            Get
                Return m_FInfo
            End Get
        End Property

        ReadOnly Property KBInfo() As CscKnowledgeBaseInfo
            Get
                Return m_KBInfo
            End Get
        End Property

        ReadOnly Property ErrMsg() As String
            Get
                Return m_ErrMsg
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Col and Sorting are Friend so the column-click handlers can change the live sorter before
    ''' calling Sort. Column meanings follow the row layout built in FillKBList and
    ''' AddItemToSelectedList: name, license, date, document count, type, owner.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        Friend col As Integer
        Friend Sorting As SortOrder

        Public Sub New()
            col = 0
            Sorting = SortOrder.Ascending
        End Sub


        Public Sub New(ByVal column As Integer)
            col = column
            Sorting = SortOrder.Ascending
        End Sub

        ''' <summary>
        ''' Descending order is made by swapping the operands instead of negating the result.
        ''' Columns 2 and 3 read values from the row's tag instead of the displayed text, so dates
        ''' and counts sort by value and not alphabetically. For a column outside 0 to 5, no Case
        ''' matches and the function returns the Integer default 0, so every pair counts as equal.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim X2 As ListViewItem, Y2 As ListViewItem
            If (Sorting = SortOrder.Ascending) Then
                X2 = CType(x, ListViewItem)
                Y2 = CType(y, ListViewItem)
            Else
                X2 = CType(y, ListViewItem)
                Y2 = CType(x, ListViewItem)
            End If

            Select Case col
                Case 0
                    Return String.Compare(X2.Text, Y2.Text)
                Case 1
                    Return String.Compare(SubItemText(X2), SubItemText(Y2))
                Case 2
                    ' Relies on every row having a ListViewItemTag, which every row built in this
                    ' form with a successful load or a load error gets.
                    Dim KBInfoX As ListViewItemTag = CType(X2.Tag, ListViewItemTag)
                    Dim KBInfoY As ListViewItemTag = CType(Y2.Tag, ListViewItemTag)
                    If KBInfoX.FileInfo.LastWriteTime < KBInfoY.FileInfo.LastWriteTime Then
                        Return -1
                    ElseIf KBInfoX.FileInfo.LastWriteTime > KBInfoY.FileInfo.LastWriteTime Then
                        Return 1
                    Else
                        Return 0
                    End If
                Case 3
                    ' Failed rows have no KBInfo and keep cX or cY at 0. For example, a failed row
                    ' compared with a base of 12 documents gives 0 < 12, which returns -1, so the
                    ' failed row sorts first in ascending order.
                    Dim KBInfoX As ListViewItemTag = CType(X2.Tag, ListViewItemTag)
                    Dim KBInfoY As ListViewItemTag = CType(Y2.Tag, ListViewItemTag)
                    Dim cX As Integer, cY As Integer
                    If Not KBInfoX.KBInfo Is Nothing Then
                        cX = KBInfoX.KBInfo.DocumentCount
                    End If
                    If Not KBInfoY.KBInfo Is Nothing Then
                        cY = KBInfoY.KBInfo.DocumentCount
                    End If
                    If cX < cY Then
                        Return -1
                    ElseIf cX > cY Then
                        Return 1
                    Else
                        Return 0
                    End If
                Case 4, 5
                    Return String.Compare(SubItemText(X2), SubItemText(Y2))
            End Select
        End Function

        ''' <summary>
        ''' Index 0 of SubItems is the item's own text, so col indexes displayed columns directly.
        ''' Rows may be shorter than the column: an error row has only name, date, "?" and message
        ''' (Count 4), so sorting on column 4 or 5 compares empty strings for it.
        ''' </summary>
        Private Function SubItemText(ByVal item As ListViewItem) As String
            If col < item.SubItems.Count Then Return item.SubItems.Item(col).Text
            Return String.Empty
        End Function

    End Class


#End Region

    ''' <summary>
    ''' Every user-visible string (type names, messages, browse filter texts) is read from this
    ''' localized resource set.
    ''' </summary>
    Dim m_oResMgr As Resources.ResourceManager = New Resources.ResourceManager("Galtarix.ProjectExtension.dlgOldImportKnowledgeBase_lng", GetType(dlgOldImportKnowledgeBase).Module.Assembly)

    ' helpfile context
    Const lCONTEXTID As Integer = 2017

    ''' <summary>
    ''' Set by ShowImportDialog. All later methods depend on these, so that method must run before
    ''' the form is used.
    ''' </summary>
    Private m_oProject As CscProject, m_oSelectedClass As CscClass
    Private m_oGlobalKnowledgeBaseFolder As String

    ''' <summary>
    ''' Each stays Nothing when the class has no locator with the matching method name.
    ''' UseKnowledgeBase, IsKnowledgeBaseInUse and RemoveKnowledgeBase then skip that type.
    ''' </summary>
    Private m_oAmountExtr As CscGerAmountExtraction
    Private m_oDateExtr As CscGerDatesExtraction
    Private m_oOrderExtr As CscGerOrderExtraction

    ''' <summary>
    ''' Returns True only when the dialog ends with OK, which btnImport_Click sets after running the
    ''' imports. Cancel, or closing the window, gives False.
    ''' </summary>
    Public Function ShowImportDialog(ByVal oProject As CscProject, ByVal oSelectedClass As CscClass, ByVal oParent As System.Windows.Forms.IWin32Window) As Boolean
        m_oProject = oProject
        m_oSelectedClass = oSelectedClass
        ' The global folder is the entry executable's directory with \KnowledgeBase appended. For
        ' an executable in folder X, it becomes X\KnowledgeBase.
        m_oGlobalKnowledgeBaseFolder = System.Reflection.Assembly.GetEntryAssembly().Location
        m_oGlobalKnowledgeBaseFolder = IO.Path.GetDirectoryName(m_oGlobalKnowledgeBaseFolder)
        m_oGlobalKnowledgeBaseFolder &= "\KnowledgeBase"

        ' The extraction methods must be known before FillKBList, because the license column is
        ' computed from them.
        InitExtractionMethods()
        FillKBList()
        lviewSelKBs.Items.Clear()
        ' The selected list gets a fresh sorter on each call, so it always starts sorted by name
        ' ascending.
        lviewSelKBs.ListViewItemSorter = New ListViewItemComparer(0)
        btnSelect.Enabled = False
        btnRemove.Enabled = False
        Dim res As DialogResult
        res = ShowDialog(oParent)
        If res = Windows.Forms.DialogResult.OK Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Matches locators by their extraction method's Name. If several locators use the same method
    ''' name, the last one in the list wins because later assignments overwrite earlier ones.
    ''' </summary>
    Private Sub InitExtractionMethods()
        Dim i As Integer
        For i = 0 To m_oSelectedClass.Locators.Count - 1
            Dim oLoc As CscLocatorDef = m_oSelectedClass.Locators.Item(i)
            Dim oGerExtr As ICscExtractionMethod = oLoc.LocatorMethod
            If Not oGerExtr Is Nothing Then
                Select Case oGerExtr.Name
                    Case "GerAmounts"
                        m_oAmountExtr = oGerExtr
                    Case "GerDates"
                        m_oDateExtr = oGerExtr
                    Case "GerOrder"
                        m_oOrderExtr = oGerExtr
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' A missing folder leaves the list empty without any message. Files are gathered in three
    ''' passes, one per extension (.kba, .kbi, .kbo).
    ''' </summary>
    Private Sub FillKBList()
        Dim i As Integer
        lviewKnowledgeBases.Items.Clear()
        ' The sorter is created only once, so a column and order the user picked survive a refill.
        If lviewKnowledgeBases.ListViewItemSorter Is Nothing Then lviewKnowledgeBases.ListViewItemSorter = New ListViewItemComparer(0)

        Dim oKBFolderInfo As New IO.DirectoryInfo(m_oGlobalKnowledgeBaseFolder)
        If Not oKBFolderInfo.Exists Then Return

        'read all kb file infos
        For i = 0 To 2
            Dim oFInfos As IO.FileInfo()
            Select Case i
                Case 0
                    oFInfos = oKBFolderInfo.GetFiles("*.kba")
                Case 1
                    oFInfos = oKBFolderInfo.GetFiles("*.kbi")
                Case Else
                    oFInfos = oKBFolderInfo.GetFiles("*.kbo")
            End Select

            Dim ii As Integer
            For ii = 0 To oFInfos.GetLength(0) - 1
                Dim oFInfo As IO.FileInfo
                oFInfo = oFInfos(ii)
                Dim oKBInfo As CscKnowledgeBaseInfo
                oKBInfo = New CscKnowledgeBaseInfoClass
                Dim oItem As ListViewItem = Nothing
                Try

                    ' LoadInfo runs before the row is created. If it throws, oItem is still
                    ' Nothing and the Catch builds an error row instead.
                    oKBInfo.LoadInfo(oFInfo.FullName)
                    oItem = New ListViewItem(oFInfo.Name)
                    lviewKnowledgeBases.Items.Add(oItem)
                    Dim oLicense As String = ProjectExt.GetKBLicenseInfoString(oKBInfo, m_oAmountExtr, m_oDateExtr, m_oOrderExtr)
                    oItem.SubItems.Add(oLicense)
                    ' The "g" format is the current culture's short date plus short time. The
                    ' comparer does not sort on this text; it uses the tag's LastWriteTime.
                    oItem.SubItems.Add(oFInfo.LastWriteTime.ToString("g"))
                    oItem.SubItems.Add(oKBInfo.DocumentCount.ToString())

                    ' An unrecognized type gets no icon and no type column, so Owner then sits in
                    ' the type column's position.
                    Select Case oKBInfo.KnowledgeBaseType
                        Case "GerAmounts"
                            oItem.ImageIndex = 0
                            oItem.SubItems.Add(m_oResMgr.GetString("TypeAmount"))
                        Case "GerDates"
                            oItem.ImageIndex = 1
                            oItem.SubItems.Add(m_oResMgr.GetString("TypeInvoiceDate"))
                        Case "GerOrder"
                            oItem.ImageIndex = 2
                            oItem.SubItems.Add(m_oResMgr.GetString("TypeOrder"))
                    End Select
                    oItem.SubItems.Add(oKBInfo.Owner)
                    oItem.Tag = New ListViewItemTag(oFInfo, oKBInfo)

                Catch ex As Exception
                    ' The error row is built only when the failure happened in LoadInfo. Its tag
                    ' carries the message and no info, so the row can be shown and sorted but
                    ' never selected for import.
                    If oItem Is Nothing Then
                        oItem = New ListViewItem(oFInfo.Name)
                        lviewKnowledgeBases.Items.Add(oItem)
                        oItem.SubItems.Add(oFInfo.LastWriteTime.ToString("g"))
                        oItem.SubItems.Add("?")
                        oItem.SubItems.Add(ex.Message)
                        oItem.Tag = New ListViewItemTag(oFInfo, ex.Message)
                    End If
                End Try
            Next
        Next
    End Sub


    ''' <summary>
    ''' Copies one file into the project's knowledge base folder under the same file name and then
    ''' attaches it. Any detach of an older same-named base has to happen before the overwrite.
    ''' </summary>
    Private Sub ImportKnowledgeBase(ByVal oKBFileinfo As IO.FileInfo, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo)
        Dim sKBFolder As String
        Dim oKBFInfo As IO.FileInfo
        Dim sExistingKBFile As String
        Dim sMsg As String
        Dim oExistingKBInfo As CscKnowledgeBaseInfo

        sKBFolder = Galtarix.Locator.modExtrTrainSet.GetKnowledgeBaseFolder(m_oProject)
        sExistingKBFile = sKBFolder & "\" & oKBFileinfo.Name

        ' The folder is created before the copy, because CopyTo needs the target directory to
        ' exist.
        If Not IO.Directory.Exists(sKBFolder) Then CreatePathRecursive(sKBFolder)

        'check if source and target are the same, if yes display a message and exit
        If String.Compare(sExistingKBFile, oKBFileinfo.FullName, True) = 0 Then
            sMsg = String.Format(m_oResMgr.GetString("CannotImportSameFile"), sExistingKBFile)
            MsgBox(sMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        End If

        'ask if an existing knowledge base should be replaced
        oKBFInfo = New IO.FileInfo(sExistingKBFile)

        ' Declining the replace prompt returns before anything is copied. An exception anywhere in
        ' this Try, such as an unreadable existing file, is swallowed and the overwrite below
        ' still runs.
        If oKBFInfo.Exists Then
            Try
                oExistingKBInfo = New CscKnowledgeBaseInfoClass
                oExistingKBInfo.LoadInfo(oKBFInfo.FullName)
                'if the user selected not to replace the existing KB, exit here
                If Not Galtarix.Locator.dlgAskKBReplace.AskToReplaceKB(oKBFInfo, oExistingKBInfo, oKBFileinfo, oKnowledgeBaseInfo, Me) Then Exit Sub

                'if the existing KB is used by the current project,
                'remove it from the project
                If IsKnowledgeBaseInUse(oExistingKBInfo) Then
                    RemoveKnowledgeBase(oExistingKBInfo)
                End If
            Catch oEx As Exception
            End Try
            oExistingKBInfo = Nothing
        End If

        'replace KB in the project import folder or copy it as new
        Try
            ' The file is overwritten, then its info is reloaded from the target path so that
            ' FileName points into the project folder instead of at the source.
            oKBFileinfo.CopyTo(sExistingKBFile, True)
            oExistingKBInfo = New CscKnowledgeBaseInfoClass
            oExistingKBInfo.LoadInfo(oKBFInfo.FullName)
        Catch Ex As Exception
            ' A failed copy or reload reports the target path and stops, so the base is not
            ' attached.
            sMsg = String.Format(m_oResMgr.GetString("ErrorImportKB"), sExistingKBFile)
            MsgBox(sMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            Exit Sub
        End Try

        'and use it in the project
        UseKnowledgeBase(oExistingKBInfo)
    End Sub

    ''' <summary>
    ''' Passes only the file name to the extraction method. For example, a FileName of
    ''' "A\B\amounts.kba" gives LastIndexOf 3 and Substring(4) = "amounts.kba", and a name without a
    ''' backslash gives -1 + 1 = 0, the whole string. A type with no matching extraction method is
    ''' silently ignored.
    ''' </summary>
    Private Sub UseKnowledgeBase(ByVal oKBInfo As CscKnowledgeBaseInfo)
        Dim sKBFileName As String
        sKBFileName = oKBInfo.FileName
        sKBFileName = sKBFileName.Substring(sKBFileName.LastIndexOf("\") + 1)

        Try
            Select Case oKBInfo.KnowledgeBaseType
                Case "GerAmounts"
                    If Not m_oAmountExtr Is Nothing Then
                        m_oAmountExtr.UseKnowledgeBase(sKBFileName)
                    End If
                Case "GerDates"
                    If Not m_oDateExtr Is Nothing Then
                        m_oDateExtr.UseKnowledgeBase(sKBFileName)
                    End If
                Case "GerOrder"
                    If Not m_oOrderExtr Is Nothing Then
                        m_oOrderExtr.UseKnowledgeBase(sKBFileName)
                    End If
            End Select
        Catch Ex As Exception
            Dim msg As String = String.Format(m_oResMgr.GetString("CannotUseKB"), sKBFileName, Ex.Message)
            MsgBox(msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Only the extraction method whose Name equals the base's type is searched. Its used-base
    ''' names are compared case-insensitively with the info's Name, not with its file name.
    ''' </summary>
    Private Function IsKnowledgeBaseInUse(ByVal oKBInfo As CscKnowledgeBaseInfo) As Boolean
        Dim i As Integer

        If Not m_oAmountExtr Is Nothing AndAlso m_oAmountExtr.Name = oKBInfo.KnowledgeBaseType Then
            For i = 0 To m_oAmountExtr.UsedKnowledgeBaseCount - 1
                If String.Compare(m_oAmountExtr.UsedKnowledgeBaseName(i), oKBInfo.Name, True) = 0 Then
                    Return True
                End If
            Next
        End If
        If Not m_oDateExtr Is Nothing AndAlso m_oDateExtr.Name = oKBInfo.KnowledgeBaseType Then
            For i = 0 To m_oDateExtr.UsedKnowledgeBaseCount - 1
                If String.Compare(m_oDateExtr.UsedKnowledgeBaseName(i), oKBInfo.Name, True) = 0 Then
                    Return True
                End If
            Next
        End If
        If Not m_oOrderExtr Is Nothing AndAlso m_oOrderExtr.Name = oKBInfo.KnowledgeBaseType Then
            For i = 0 To m_oOrderExtr.UsedKnowledgeBaseCount - 1
                If String.Compare(m_oOrderExtr.UsedKnowledgeBaseName(i), oKBInfo.Name, True) = 0 Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Strips the path the same way as UseKnowledgeBase. InitExtractionMethods stores each field
    ''' only under its own method name, so at most one of the three conditions can match and remove
    ''' the base.
    ''' </summary>
    Private Sub RemoveKnowledgeBase(ByVal oKBInfo As CscKnowledgeBaseInfo)

        Dim sKBFileName As String
        sKBFileName = oKBInfo.FileName
        sKBFileName = sKBFileName.Substring(sKBFileName.LastIndexOf("\") + 1)

        Try
            If Not m_oAmountExtr Is Nothing AndAlso m_oAmountExtr.Name = oKBInfo.KnowledgeBaseType Then
                m_oAmountExtr.RemoveKnowledgeBase(sKBFileName)
            End If
            If Not m_oDateExtr Is Nothing AndAlso m_oDateExtr.Name = oKBInfo.KnowledgeBaseType Then
                m_oDateExtr.RemoveKnowledgeBase(sKBFileName)
            End If
            If Not m_oOrderExtr Is Nothing AndAlso m_oOrderExtr.Name = oKBInfo.KnowledgeBaseType Then
                m_oOrderExtr.RemoveKnowledgeBase(sKBFileName)
            End If


        Catch Ex As Exception
            Dim msg As String = String.Format(m_oResMgr.GetString("CannotRemoveKB"), sKBFileName, Ex.Message)
            MsgBox(msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
        End Try

    End Sub

    ''' <summary>
    ''' Select is enabled whenever at least one row is selected, but SelectCurrentItem acts only
    ''' when exactly one is.
    ''' </summary>
    Private Sub lviewKnowledgeBases_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lviewKnowledgeBases.SelectedIndexChanged
        If lviewKnowledgeBases.SelectedItems.Count > 0 Then
            btnSelect.Enabled = True
        Else
            btnSelect.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clicking a new column switches to it and keeps the current direction. Clicking the same
    ''' column again flips the direction.
    ''' </summary>
    Private Sub lviewKnowledgeBases_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms. _
    ColumnClickEventArgs) Handles lviewKnowledgeBases.ColumnClick
        Dim oSorter As ListViewItemComparer = CType(lviewKnowledgeBases.ListViewItemSorter, ListViewItemComparer)
        If Not oSorter Is Nothing Then

            ' Determine whether the column is the same as the last column clicked

            If oSorter.col <> e.Column Then

                ' Set the sort column to the new column.

                oSorter.col = e.Column

            Else

                ' Determine what the last sort order was and change it.

                If oSorter.Sorting = SortOrder.Ascending Then
                    oSorter.Sorting = SortOrder.Descending
                Else
                    oSorter.Sorting = SortOrder.Ascending
                End If
            End If
        End If

        ' Perform the sort with these new sort options.

        lviewKnowledgeBases.Sort()
    End Sub

    Private Sub lviewKnowledgeBases_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lviewKnowledgeBases.DoubleClick
        SelectCurrentItem()
    End Sub

    Private Sub lviewSelKBs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lviewSelKBs.SelectedIndexChanged
        If lviewSelKBs.SelectedItems.Count > 0 Then
            btnRemove.Enabled = True
        Else
            btnRemove.Enabled = False
        End If
    End Sub

    Private Sub lviewSelKBs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lviewSelKBs.DoubleClick
        RemoveCurrentItem()
    End Sub

    Private Sub lviewSelKBs_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms. _
    ColumnClickEventArgs) Handles lviewSelKBs.ColumnClick
        Dim oSorter As ListViewItemComparer = CType(lviewSelKBs.ListViewItemSorter, ListViewItemComparer)
        If Not oSorter Is Nothing Then

            ' Determine whether the column is the same as the last column clicked

            If oSorter.col <> e.Column Then

                ' Set the sort column to the new column.

                oSorter.col = e.Column

            Else

                ' Determine what the last sort order was and change it.

                If oSorter.Sorting = SortOrder.Ascending Then
                    oSorter.Sorting = SortOrder.Descending
                Else
                    oSorter.Sorting = SortOrder.Ascending
                End If
            End If
        End If

        ' Perform the sort with these new sort options.

        lviewSelKBs.Sort()

    End Sub

    ''' <summary>
    ''' Only a single selected row is added, and rows from failed loads are ignored. Select is
    ''' disabled afterwards in every case until the selection changes again.
    ''' </summary>
    Private Sub SelectCurrentItem()
        If lviewKnowledgeBases.SelectedItems.Count = 1 Then
            Dim oItemTag As ListViewItemTag
            oItemTag = CType(lviewKnowledgeBases.SelectedItems(0).Tag, ListViewItemTag)
            If Not oItemTag.KBInfo Is Nothing Then AddItemToSelectedList(oItemTag.FileInfo, oItemTag.KBInfo)
        End If
        btnSelect.Enabled = False
    End Sub

    ''' <summary>
    ''' Removes the row from the selected list only; no file is touched. Select is re-enabled even
    ''' if nothing is selected in the available list.
    ''' </summary>
    Private Sub RemoveCurrentItem()
        If lviewSelKBs.SelectedItems.Count = 1 Then
            lviewSelKBs.SelectedItems(0).Remove()
        End If
        btnSelect.Enabled = True
    End Sub

    ''' <summary>
    ''' An entry whose full path is already listed is skipped, so the same file cannot be imported
    ''' twice in one run. The row layout matches FillKBList's successful rows so the comparer's
    ''' column numbers line up.
    ''' </summary>
    Private Sub AddItemToSelectedList(ByVal oKBFileinfo As IO.FileInfo, ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo)
        Dim i As Integer, oItemTag As ListViewItemTag

        For i = 0 To lviewSelKBs.Items.Count - 1

            oItemTag = CType(lviewSelKBs.Items.Item(i).Tag, ListViewItemTag)
            If oItemTag.FileInfo.FullName = oKBFileinfo.FullName Then Exit Sub
        Next

        Dim oItem As New ListViewItem(oKBFileinfo.Name)
        lviewSelKBs.Items.Add(oItem)
        Dim oLicense As String = ProjectExt.GetKBLicenseInfoString(oKnowledgeBaseInfo, m_oAmountExtr, m_oDateExtr, m_oOrderExtr)
        oItem.SubItems.Add(oLicense)
        oItem.SubItems.Add(oKBFileinfo.LastWriteTime.ToString("g"))
        oItem.SubItems.Add(oKnowledgeBaseInfo.DocumentCount.ToString())

        Select Case oKnowledgeBaseInfo.KnowledgeBaseType
            Case "GerAmounts"
                oItem.ImageIndex = 0
                oItem.SubItems.Add(m_oResMgr.GetString("TypeAmount"))
            Case "GerDates"
                oItem.ImageIndex = 1
                oItem.SubItems.Add(m_oResMgr.GetString("TypeInvoiceDate"))
            Case "GerOrder"
                oItem.ImageIndex = 2
                oItem.SubItems.Add(m_oResMgr.GetString("TypeOrder"))
        End Select
        oItem.SubItems.Add(oKnowledgeBaseInfo.Owner)
        oItem.Tag = New ListViewItemTag(oKBFileinfo, oKnowledgeBaseInfo)
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        SelectCurrentItem()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        RemoveCurrentItem()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Imports run in the selected list's current display order. Each failure reports its own
    ''' message and does not stop the loop, and the dialog still closes with OK afterwards.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim i As Integer
        Dim oItemTag As ListViewItemTag

        Cursor = Cursors.WaitCursor
        For i = 0 To lviewSelKBs.Items.Count - 1
            ' Reads the tag without an explicit cast, relying on a late-bound conversion to
            ' ListViewItemTag.
            oItemTag = lviewSelKBs.Items(i).Tag
            ImportKnowledgeBase(oItemTag.FileInfo, oItemTag.KBInfo)
        Next
        Cursor = Cursors.Default
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Browsed files go straight into the selected list and bypass the available list. A file that
    ''' cannot be loaded is reported and not added.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        With OpenFileDialog1
            .Title = m_oResMgr.GetString("BrowseKBTitle")
            .FileName = ""
            Dim sFilter As String
            ' Filter entries are description|pattern pairs separated by "|". The combined pattern
            ' comes first, so it is the default choice.
            sFilter = m_oResMgr.GetString("AllKBFiles") & " (*.kba;*.kbi;*.kbo)|*.kba;*.kbi;*.kbo|"
            sFilter &= m_oResMgr.GetString("AmountKBFiles") & " (*.kba)|*.kba|"
            sFilter &= m_oResMgr.GetString("DateKBFiles") & " (*.kbi)|*.kbi|"
            sFilter &= m_oResMgr.GetString("OrderKBFiles") & " (*.kbo)|*.kbo|"
            sFilter &= m_oResMgr.GetString("AllFiles") & " (*.*)|*.*"
            .Filter = sFilter
            ' Cancelling the file dialog leaves both lists unchanged.
            If .ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub

            Dim oFInfo As New IO.FileInfo(.FileName)
            Try
                Dim oKBInfo As CscKnowledgeBaseInfo = New CscKnowledgeBaseInfoClass
                oKBInfo.LoadInfo(oFInfo.FullName)
                AddItemToSelectedList(oFInfo, oKBInfo)
            Catch Ex As Exception
                Dim msg As String = String.Format(m_oResMgr.GetString("CannotLoadKB"), oFInfo.Name, Ex.Message)
                MsgBox(msg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, oIApplication.MsgBoxTitle)
            End Try

        End With
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    ''' <summary>
    ''' F1 opens the same help topic as the Help button.
    ''' </summary>
    Private Sub dlgOldImportKnowledgeBase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Opens web help with this dialog's context id 2017. The module name, registry location, value
    ''' name and message box title come from the application object.
    ''' </summary>
    Private Sub InternalShowHelp()
        Galtarix.Shared.modHelp.ShowWebHelp(lCONTEXTID, oIApplication.WebHelp_Modulename, Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)
    End Sub
End Class
