' Stand-in for the maker's Galtarix.Validation.BatchView: the batch tree of a module (batch, folders, documents, pages)
' on a plain TreeView. Selecting a node loads its document (the host is asked first whether the document it leaves may
' be unloaded), and raises the navigation events with the global folder and document index and the page index. The host
' names the rows and gives them pictures as they are inserted; Tab in the tree is handed to it.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

''' <summary>How the tree lists the batch; kept as set (the tree here is always a list of folders and documents).</summary>
Public Enum ViewMode
    modeListView
    ''' <summary>The designer's file lists: the batch tree, or the documents alone.</summary>
    Batch
    Document
    AlwaysShowAllOpenDocuments
End Enum

Public Class BatchView
    Inherits UserControl

    ''' <summary>Which state the tree marks: a document's validity or its verification.</summary>
    Public Enum Mode
        modValidation
        modVerification
        ''' <summary>The tree marks no state: it only selects.</summary>
        Selection
        ' The name under which verification (040) sets it.
        Verification = modVerification
        ' The name under which the designer's lists (119) set it.
        Document = Selection
    End Enum

    Public Enum GotoOptions
        gotoFirst
        gotoPrevious
        gotoNext
        gotoLast
        ''' <summary>The names under which the designer's lists step through the documents.</summary>
        DOC_PREV = gotoPrevious
        DOC_NEXT = gotoNext
        ' The names under which verification (040) goes to documents, pages and folders.
        FirstDocument = gotoFirst
        FirstACDocument = gotoFirst
        PreviousACDocument = gotoPrevious
        NextACDocument = gotoNext
        LastACDocument = gotoLast
        FirstACPage = gotoFirst
        PreviousACPage = gotoPrevious
        NextACPage = gotoNext
        LastACPage = gotoLast
        GOTO_First = gotoFirst
        GOTO_Previous = gotoPrevious
        GOTO_Next = gotoNext
        GOTO_Last = gotoLast
    End Enum

    ''' <summary>The selection changed; SkipDocRefresh is False here (the host shows the selected document).</summary>
    Public Event SelectionChanged(ByVal SkipDocRefresh As Boolean)
    Public Event LoadDocument(ByVal oXDocInfo As CscXDocInfo)
    Public Event QueryUnloadXDocument(ByRef bCanceled As Boolean, ByVal oXDocInfo As CscXDocInfo)
    Public Event SaveXDocument(ByVal oXDocInfo As CscXDocInfo)
    Public Event SaveChangesToXDocument(ByVal oXDocInfo As CscXDocInfo, ByRef bActionCanceled As Boolean)
    Public Event SaveRootXFolder(ByVal oRootXFolder As CscXFolder)
    Public Event FolderNavigation(ByVal nFolderIndex As Integer, ByVal nFolderCount As Integer)
    Public Event DocumentNavigation(ByVal nDocumentIndex As Integer, ByVal nDocumentCount As Integer)
    Public Event PageNavigation(ByVal nPageIndex As Integer, ByVal nPageCount As Integer)
    Public Event ShowContextMenuXBatch()
    Public Event ShowContextMenuXBatchWithPos(ByVal x As Integer, ByVal y As Integer)
    Public Event ShowContextMenuXFolder()
    Public Event ShowContextMenuXFolderWithPos(ByVal x As Integer, ByVal y As Integer)
    Public Event ShowContextMenuXDocument()
    Public Event ShowContextMenuXDocumentWithPos(ByVal x As Integer, ByVal y As Integer)
    Public Event ShowContextMenuXPage()
    Public Event ShowContextMenuXPageWithPos(ByVal x As Integer, ByVal y As Integer)
    Public Event XDocInfoVerifiedStateChanged(ByVal oXDocInfo As CscXDocInfo)
    Public Event XFolderVerifiedStateChanged(ByVal oXFolder As CscXFolder)
    ''' <summary>A document was double-clicked.</summary>
    Public Event ShowDocument(ByVal oXDocInfo As CscXDocInfo)
    ''' <summary>Raised by the batch editing of the maker's tree (new, renamed, deleted, rotated documents), which this tree does not offer.</summary>
    Public Event CreatingNewXDocument(ByRef sFilename As String)
    Public Event RenameXDocument(ByVal oXDocInfo As CscXDocInfo, ByRef sNewFilename As String)
    Public Event DeleteXDocument(ByVal sXDCFilename As String)
    Public Event AfterRotatePage(ByVal pXDocInfo As CscXDocInfo, ByVal PageIndex As Integer, ByVal eRotationInfo As CscRotationInfo)
    Public Event ColumnWidthChanged()
    ''' <summary>A node is put into the tree: the host gives its column texts and cell pictures.</summary>
    Public Event BatchInsertedIDispatch(ByVal oXBatchFolder As CscXFolder, ByRef sColumnText As String(), ByRef oCellPictures As Object())
    Public Event FolderInsertedIDispatch(ByVal oXFolder As CscXFolder, ByRef sColumnText As String(), ByRef oCellPictures As Object())
    Public Event DocumentInsertedIDispatch(ByVal oXDocInfo As CscXDocInfo, ByRef sColumnText As String(), ByRef oCellPictures As Object())
    Public Event PageInsertedIDispatch(ByVal oXDocInfo As CscXDocInfo, ByVal nPageIndex As Integer, ByRef sColumnText As String(), ByRef oCellPictures As Object())
    Public Event Log(ByVal eType As Galtarix.Mailroom.Logger.LogLevels, ByVal sFunction As String, ByVal sErrorMessage As String)
    ''' <summary>Tab (or Shift+Tab) was pressed in the tree.</summary>
    Public Event TabPressedOnBatchTree(ByVal bShiftDown As Boolean)

    Private ReadOnly m_Tree As New TreeView With {.Dock = DockStyle.Fill, .HideSelection = False, .Name = "Tree"}
    Private m_sMsgBoxTitle As String = String.Empty
    Private m_oXRootFolder As CscXFolder
    Private m_oProject As CscProject
    ''' <summary>The loaded document, and the verified (or valid) state it had when it was loaded.</summary>
    Private m_oXDocInfo As CscXDocInfo
    Private m_bLoadedState As Boolean
    Private m_nPageIndex As Integer = -1
    Private m_bSelecting As Boolean

    Public Sub New()
        Controls.Add(m_Tree)
        AddHandler m_Tree.AfterSelect, Sub(sender, e) OnNodeSelected(e.Node)
        AddHandler m_Tree.NodeMouseClick, AddressOf Tree_NodeMouseClick
        AddHandler m_Tree.NodeMouseDoubleClick, Sub(sender, e) If TypeOf e.Node.Tag Is CscXDocInfo Then RaiseEvent ShowDocument(DirectCast(e.Node.Tag, CscXDocInfo))
        AddHandler m_Tree.PreviewKeyDown, Sub(sender, e) If e.KeyCode = Keys.Tab Then e.IsInputKey = True
        AddHandler m_Tree.KeyDown, AddressOf Tree_KeyDown
    End Sub

#Region "Settings kept as set"
    Public Property AllowAdd As Boolean
    Public Property AllowBatchEditing As Boolean
    Public Property AllowCopyDocument As Boolean
    Public Property AllowCopyPage As Boolean
    Public Property AllowDelete As Boolean
    Public Property AllowDrag As Boolean
    Public Property AllowMoveDocument As Boolean
    Public Property AllowMoveFolder As Boolean
    Public Property AllowMovePage As Boolean
    Public Property AllowMultiSelect As Boolean
    Public Property AllowRenameFolder As Boolean
    Public Property AllowSorting As Boolean
    Public Property ColumnCount As Integer
    Public Property DisplayColumnHeaders As Boolean
    Public Property DisplayRowNumbers As Boolean
    Public Property DisplayScriptErrorMessages As Boolean
    Public Property HeaderText As String
    Public Property MaxRetrySeconds As Integer
    Public Property MilliSecondsBetweenTries As Integer
    Public Property RotateImagesOnDisk As Boolean
    Public Property ScriptEventsEnabled As Boolean
    Public Property SelectFirstDocumentOnFolderChange As Boolean
    Public Property SupportHighAvailability As Boolean
    Public Property SupportMultiPageTif As Boolean
    Public Property ViewMode As ViewMode
    Public Property RunInDesigner As Boolean
    Public Property ShowSuppressRotateWarning As Boolean
    Public Property SuppressRotateWarning As Boolean
#End Region

    ''' <summary>The tree shows the batch itself as its top node.</summary>
    Public Property DisplayBatchNode As Boolean = True
    ''' <summary>Documents show their pages.</summary>
    Public Property DisplayPages As Boolean = True
    ''' <summary>A selected document selects its first page.</summary>
    Public Property SelectFirstPageOnDocumentChange As Boolean
    Public Property StateMode As Mode = Mode.modValidation

    Public Sub Init(ByVal sMsgBoxTitle As String)
        m_sMsgBoxTitle = sMsgBoxTitle
    End Sub

    ''' <summary>Shows the batch of the root folder; nothing is selected yet.</summary>
    Public Sub InitBatch(ByVal oXRootFolder As CscXFolder, ByVal oProject As CscProject)
        m_oXRootFolder = oXRootFolder
        m_oProject = oProject
        m_oXDocInfo = Nothing
        m_nPageIndex = -1
        m_Tree.BeginUpdate()
        ' Mono's tree selects other rows while they are removed: none of the old batch's documents is taken for it.
        Dim bSelecting As Boolean = m_bSelecting
        m_bSelecting = True
        m_Tree.Nodes.Clear()
        m_bSelecting = bSelecting
        ' Without a folder (no test folder loaded yet) the batch is empty.
        If oXRootFolder Is Nothing Then
        ElseIf DisplayBatchNode Then
            Dim batchNode As TreeNode = m_Tree.Nodes.Add(oXRootFolder.Displayname)
            batchNode.Tag = oXRootFolder
            Dim texts As String() = NewColumnTexts(), pictures As Object() = NewColumnPictures()
            RaiseEvent BatchInsertedIDispatch(oXRootFolder, texts, pictures)
            ApplyColumns(batchNode, texts, pictures)
            AddFolderContent(batchNode.Nodes, oXRootFolder)
        Else
            AddFolderContent(m_Tree.Nodes, oXRootFolder)
        End If
        m_Tree.ExpandAll()
        m_Tree.EndUpdate()
        RaiseNavigation()
    End Sub

    Private Sub AddFolderContent(ByVal nodes As TreeNodeCollection, ByVal oXFolder As CscXFolder)
        For i As Integer = 0 To oXFolder.Folders.Count - 1
            Dim oSubFolder As CscXFolder = oXFolder.Folders.ItemByIndex(i)
            Dim folderNode As TreeNode = nodes.Add(If(String.IsNullOrEmpty(oSubFolder.Displayname), "Folder " & (oSubFolder.GlobalIndex + 1), oSubFolder.Displayname))
            folderNode.Tag = oSubFolder
            Dim texts As String() = NewColumnTexts(), pictures As Object() = NewColumnPictures()
            RaiseEvent FolderInsertedIDispatch(oSubFolder, texts, pictures)
            ApplyColumns(folderNode, texts, pictures)
            MarkState(folderNode)
            AddFolderContent(folderNode.Nodes, oSubFolder)
        Next
        For i As Integer = 0 To oXFolder.DocInfos.Count - 1
            Dim oXDocInfo As CscXDocInfo = oXFolder.DocInfos.ItemByIndex(i)
            Dim docNode As TreeNode = nodes.Add("Document " & (oXDocInfo.GlobalIndex + 1))
            docNode.Tag = oXDocInfo
            Dim texts As String() = NewColumnTexts(), pictures As Object() = NewColumnPictures()
            RaiseEvent DocumentInsertedIDispatch(oXDocInfo, texts, pictures)
            ApplyColumns(docNode, texts, pictures)
            MarkState(docNode)
            If DisplayPages Then
                For nPage As Integer = 0 To oXDocInfo.PageCount - 1
                    Dim pageNode As TreeNode = docNode.Nodes.Add("Page " & (nPage + 1))
                    pageNode.Tag = nPage
                    texts = NewColumnTexts()
                    pictures = NewColumnPictures()
                    RaiseEvent PageInsertedIDispatch(oXDocInfo, nPage, texts, pictures)
                    ApplyColumns(pageNode, texts, pictures)
                Next
            End If
        Next
    End Sub

    ''' <summary>The columns of a new row, which the host's ...InsertedIDispatch handler fills (the tree shows the first).</summary>
    Private Function NewColumnTexts() As String()
        Return New String(Math.Max(ColumnCount, 1) - 1) {}
    End Function

    Private Function NewColumnPictures() As Object()
        Return New Object(Math.Max(ColumnCount, 1) - 1) {}
    End Function

    ''' <summary>A row shows the host's text of its first column (where it gives one) and its picture.</summary>
    Private Sub ApplyColumns(ByVal node As TreeNode, ByVal texts As String(), ByVal pictures As Object())
        If Not String.IsNullOrEmpty(texts(0)) Then node.Text = texts(0)
        SetPicture(node, pictures(0))
    End Sub

    ''' <summary>Shows an image (Nothing: none) before a row; the images are kept in the tree's image list.</summary>
    Private Sub SetPicture(ByVal node As TreeNode, ByVal picture As Object)
        Dim image As Image = TryCast(picture, Image)
        If image Is Nothing Then
            If m_Tree.ImageList IsNot Nothing Then node.ImageKey = NoPicture : node.SelectedImageKey = NoPicture
            Return
        End If
        If m_Tree.ImageList Is Nothing Then
            m_Tree.ImageList = New ImageList()
            m_Tree.ImageList.Images.Add(NoPicture, New Bitmap(16, 16))
            m_Tree.ImageKey = NoPicture
            m_Tree.SelectedImageKey = NoPicture
        End If
        Dim sKey As String = image.GetHashCode().ToString()
        If Not m_Tree.ImageList.Images.ContainsKey(sKey) Then m_Tree.ImageList.Images.Add(sKey, image)
        node.ImageKey = sKey
        node.SelectedImageKey = sKey
    End Sub

    Private Const NoPicture As String = "none"

    ''' <summary>The rows of the tree, top down, as it lists them (every node: the tree is expanded).</summary>
    Private Function Rows() As List(Of TreeNode)
        Dim list As New List(Of TreeNode)
        Dim add As Action(Of TreeNodeCollection) = Sub(nodes)
                                                       For Each node As TreeNode In nodes
                                                           list.Add(node)
                                                           add(node.Nodes)
                                                       Next
                                                   End Sub
        add(m_Tree.Nodes)
        Return list
    End Function

    ''' <summary>The row of a folder or document (its pages follow it, one row each); -1 when the tree does not list it.</summary>
    Public Function GetIndexOfObject(ByVal oObject As Object, ByVal bVisibleRowsOnly As Boolean) As Integer
        Return Rows().FindIndex(Function(n) n.Tag Is oObject)
    End Function

    ''' <summary>Shows a picture (Nothing: none) in a cell of a row; the tree shows the first column.</summary>
    Public Sub SetCellPictureIDispatch(ByVal nRow As Integer, ByVal nColumn As Integer, ByVal oPicture As Object)
        Dim list As List(Of TreeNode) = Rows()
        If nColumn = 0 AndAlso nRow >= 0 AndAlso nRow < list.Count Then SetPicture(list(nRow), oPicture)
    End Sub

    ''' <summary>Writes a document's display name into its row again.</summary>
    Public Sub UpdateDisplayTextXDocInfo(ByVal oXDocInfo As CscXDocInfo, ByVal nColumn As Integer)
        Dim node As TreeNode = FindNode(m_Tree.Nodes, Function(n) n.Tag Is oXDocInfo)
        If node IsNot Nothing AndAlso nColumn = 0 Then node.Text = oXDocInfo.Displayname
    End Sub

    ''' <summary>A document or folder that is not verified (in validation mode: not valid) is shown in red.</summary>
    Private Sub MarkState(ByVal node As TreeNode)
        node.ForeColor = If(StateOf(node.Tag), m_Tree.ForeColor, Color.Red)
    End Sub

    Private Function StateOf(ByVal item As Object) As Boolean
        If StateMode = Mode.Selection Then Return True
        If TypeOf item Is CscXDocInfo Then
            Dim oXDocInfo As CscXDocInfo = DirectCast(item, CscXDocInfo)
            Return If(StateMode = Mode.modVerification, oXDocInfo.Verified, oXDocInfo.Valid)
        ElseIf TypeOf item Is CscXFolder Then
            Dim oXFolder As CscXFolder = DirectCast(item, CscXFolder)
            Return If(StateMode = Mode.modVerification, oXFolder.Verified, oXFolder.Valid)
        End If
        Return True
    End Function

    Public Function XRootFolder() As CscXFolder
        Return m_oXRootFolder
    End Function

    ''' <summary>The loaded document, Nothing while a folder or the batch is selected.</summary>
    Public ReadOnly Property XDocInfo() As CscXDocInfo
        Get
            Return m_oXDocInfo
        End Get
    End Property

    ''' <summary>The selected page of the loaded document, -1 while the document itself is selected.</summary>
    Public ReadOnly Property PageIndex() As Integer
        Get
            Return m_nPageIndex
        End Get
    End Property

    ''' <summary>The selected folder, or the folder of the selected document or page.</summary>
    Public Function XFolder() As CscXFolder
        Dim node As TreeNode = m_Tree.SelectedNode
        While node IsNot Nothing AndAlso Not TypeOf node.Tag Is CscXFolder
            node = node.Parent
        End While
        If node Is Nothing Then
            If m_oXDocInfo IsNot Nothing Then Return m_oXDocInfo.ParentFolder
            Return m_oXRootFolder
        End If
        Return DirectCast(node.Tag, CscXFolder)
    End Function

    Public ReadOnly Property IsBatchSelected() As Boolean
        Get
            Return m_Tree.SelectedNode IsNot Nothing AndAlso m_Tree.SelectedNode.Tag Is m_oXRootFolder
        End Get
    End Property

    Public ReadOnly Property IsFolderSelected() As Boolean
        Get
            Return m_Tree.SelectedNode IsNot Nothing AndAlso TypeOf m_Tree.SelectedNode.Tag Is CscXFolder AndAlso Not IsBatchSelected
        End Get
    End Property

    Public ReadOnly Property IsDocumentSelected() As Boolean
        Get
            Return m_Tree.SelectedNode IsNot Nothing AndAlso TypeOf m_Tree.SelectedNode.Tag Is CscXDocInfo
        End Get
    End Property

    Public ReadOnly Property IsPageSelected() As Boolean
        Get
            Return m_Tree.SelectedNode IsNot Nothing AndAlso TypeOf m_Tree.SelectedNode.Tag Is Integer
        End Get
    End Property

    ''' <summary>The selected folder (one at most is selected: the tree has no multi-select).</summary>
    Public Function GetSelectedFolder(ByVal nIndex As Integer) As CscXFolder
        If nIndex <> 0 OrElse Not (IsFolderSelected Or IsBatchSelected) Then Return Nothing
        Return DirectCast(m_Tree.SelectedNode.Tag, CscXFolder)
    End Function

    Public Function GetSelectedDocument(ByVal nIndex As Integer) As CscXDocInfo
        If nIndex <> 0 Then Return Nothing
        Return m_oXDocInfo
    End Function

    ''' <summary>How many rows are selected (the tree selects one at most).</summary>
    Public Function GetSelectionCount() As Integer
        Return If(m_Tree.SelectedNode Is Nothing, 0, 1)
    End Function

    ''' <summary>The selected row of an index (the tree selects one at most: index 0).</summary>
    Public Sub GetSelectedObject(ByRef eObjectType As Galtarix.Mailroom.Common.BatchEditing.ObjectType, ByRef nGlobalIndex As Integer, ByRef nPageIndex As Integer, ByVal nIndex As Integer)
        GetSelectedObject(eObjectType, nGlobalIndex, nPageIndex)
        If nIndex <> 0 Then eObjectType = Galtarix.Mailroom.Common.BatchEditing.ObjectType.None
    End Sub

    ''' <summary>What is selected: its kind, its global index (a page: its document's) and the page index.</summary>
    Public Sub GetSelectedObject(ByRef eObjectType As Galtarix.Mailroom.Common.BatchEditing.ObjectType, ByRef nGlobalIndex As Integer, ByRef nPageIndex As Integer)
        nPageIndex = -1
        nGlobalIndex = -1
        If IsBatchSelected Then
            eObjectType = Galtarix.Mailroom.Common.BatchEditing.ObjectType.Batch
        ElseIf IsFolderSelected Then
            eObjectType = Galtarix.Mailroom.Common.BatchEditing.ObjectType.Folder
            nGlobalIndex = XFolder().GlobalIndex
        ElseIf IsDocumentSelected Or IsPageSelected Then
            eObjectType = If(IsPageSelected, Galtarix.Mailroom.Common.BatchEditing.ObjectType.Page, Galtarix.Mailroom.Common.BatchEditing.ObjectType.Document)
            nGlobalIndex = m_oXDocInfo.GlobalIndex
            nPageIndex = m_nPageIndex
        Else
            eObjectType = Galtarix.Mailroom.Common.BatchEditing.ObjectType.None
        End If
    End Sub

#Region "Navigation"
    Public Sub GotoDocument(ByVal eOption As GotoOptions)
        Dim nCount As Integer = m_oXRootFolder.GetTotalDocumentCount()
        If nCount = 0 Then Exit Sub
        Dim nCurrent As Integer = If(m_oXDocInfo Is Nothing, -1, m_oXDocInfo.GlobalIndex)
        GotoDocument(NextIndex(eOption, nCurrent, nCount))
    End Sub

    ''' <summary>Selects the document of a global index (with its first page where the tree selects one).</summary>
    Public Sub GotoDocument(ByVal nGlobalIndex As Integer)
        Dim node As TreeNode = FindNode(m_Tree.Nodes, Function(n) TypeOf n.Tag Is CscXDocInfo AndAlso DirectCast(n.Tag, CscXDocInfo).GlobalIndex = nGlobalIndex)
        If node Is Nothing Then Exit Sub
        If SelectFirstPageOnDocumentChange AndAlso node.Nodes.Count > 0 Then node = node.Nodes(0)
        m_Tree.SelectedNode = node
    End Sub

    Public Sub GotoPage(ByVal eOption As GotoOptions)
        If m_oXDocInfo Is Nothing Then Exit Sub
        GotoPage(NextIndex(eOption, m_nPageIndex, m_oXDocInfo.PageCount))
    End Sub

    ''' <summary>Selects a page of the loaded document.</summary>
    Public Sub GotoPage(ByVal nPageIndex As Integer)
        If m_oXDocInfo Is Nothing OrElse nPageIndex < 0 OrElse nPageIndex >= m_oXDocInfo.PageCount Then Exit Sub
        Dim docNode As TreeNode = FindNode(m_Tree.Nodes, Function(n) n.Tag Is m_oXDocInfo)
        If docNode IsNot Nothing AndAlso docNode.Nodes.Count > nPageIndex Then
            m_Tree.SelectedNode = docNode.Nodes(nPageIndex)
        ElseIf nPageIndex <> m_nPageIndex Then
            m_nPageIndex = nPageIndex
            RaiseNavigation()
        End If
    End Sub

    Public Sub GotoFolder(ByVal eOption As GotoOptions)
        Dim nCount As Integer = m_oXRootFolder.GetTotalFolderCount()
        If nCount = 0 Then Exit Sub
        Dim nCurrent As Integer = If(IsFolderSelected OrElse m_oXDocInfo IsNot Nothing, CurrentFolderIndex(), -1)
        GotoFolder(NextIndex(eOption, nCurrent, nCount))
    End Sub

    ''' <summary>Selects the folder of a global index.</summary>
    Public Sub GotoFolder(ByVal nGlobalIndex As Integer)
        Dim node As TreeNode = FindNode(m_Tree.Nodes, Function(n) TypeOf n.Tag Is CscXFolder AndAlso n.Tag IsNot m_oXRootFolder AndAlso DirectCast(n.Tag, CscXFolder).GlobalIndex = nGlobalIndex)
        If node IsNot Nothing Then m_Tree.SelectedNode = node
    End Sub

    ''' <summary>Goes on to the next document after the loaded one (then from the first) that is not verified.</summary>
    Public Sub GotoNextNotVerified()
        Dim nCount As Integer = m_oXRootFolder.GetTotalDocumentCount()
        Dim nCurrent As Integer = If(m_oXDocInfo Is Nothing, -1, m_oXDocInfo.GlobalIndex)
        For i As Integer = 1 To nCount
            Dim nIndex As Integer = (nCurrent + i) Mod nCount
            If nIndex = nCurrent Then Exit For
            If Not StateOf(m_oXRootFolder.GetDocInfoByGlobalIndex(nIndex)) Then
                GotoDocument(nIndex)
                Exit Sub
            End If
        Next
        RefreshLoadedState()
    End Sub

    Private Shared Function NextIndex(ByVal eOption As GotoOptions, ByVal nCurrent As Integer, ByVal nCount As Integer) As Integer
        Select Case eOption
            Case GotoOptions.gotoFirst
                Return 0
            Case GotoOptions.gotoPrevious
                Return Math.Max(0, nCurrent - 1)
            Case GotoOptions.gotoNext
                Return Math.Min(nCount - 1, nCurrent + 1)
            Case Else
                Return nCount - 1
        End Select
    End Function

    Private Function CurrentFolderIndex() As Integer
        Dim oXFolder As CscXFolder = XFolder()
        If oXFolder Is Nothing OrElse oXFolder Is m_oXRootFolder OrElse oXFolder.IsRootFolder Then Return -1
        Return oXFolder.GlobalIndex
    End Function

    Private Shared Function FindNode(ByVal nodes As TreeNodeCollection, ByVal match As Func(Of TreeNode, Boolean)) As TreeNode
        For Each node As TreeNode In nodes
            If match(node) Then Return node
            Dim found As TreeNode = FindNode(node.Nodes, match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
#End Region

    Private Sub OnNodeSelected(ByVal node As TreeNode)
        ' A page of the document that the host selects while the tree loads it (LoadDocument) is the page shown.
        If m_bSelecting AndAlso m_oXDocInfo IsNot Nothing AndAlso TypeOf node.Tag Is Integer AndAlso node.Parent.Tag Is m_oXDocInfo Then m_nPageIndex = DirectCast(node.Tag, Integer)
        If m_bSelecting Then Exit Sub
        m_bSelecting = True
        Try
            Dim oNewDocInfo As CscXDocInfo = Nothing
            Dim nNewPage As Integer = -1
            If TypeOf node.Tag Is CscXDocInfo Then
                oNewDocInfo = DirectCast(node.Tag, CscXDocInfo)
            ElseIf TypeOf node.Tag Is Integer Then
                oNewDocInfo = DirectCast(node.Parent.Tag, CscXDocInfo)
                nNewPage = DirectCast(node.Tag, Integer)
            End If

            If oNewDocInfo IsNot m_oXDocInfo Then
                LeaveDocument()
                m_oXDocInfo = oNewDocInfo
                m_nPageIndex = nNewPage
                If m_oXDocInfo IsNot Nothing Then m_bLoadedState = StateOf(m_oXDocInfo)
                RaiseEvent LoadDocument(m_oXDocInfo)
            Else
                m_nPageIndex = nNewPage
            End If
            RaiseNavigation()
            RaiseEvent SelectionChanged(False)
        Finally
            m_bSelecting = False
        End Try
    End Sub

    ''' <summary>
    ''' The loaded document is left: its changed state is shown, a modified one is handed to the host to save, and
    ''' unless the host keeps it (QueryUnloadXDocument) it is unloaded.
    ''' </summary>
    Private Sub LeaveDocument()
        If m_oXDocInfo Is Nothing Then Exit Sub
        RefreshLoadedState()
        If m_oXDocInfo.Modified Then RaiseEvent SaveXDocument(m_oXDocInfo)
        Dim bCanceled As Boolean = False
        RaiseEvent QueryUnloadXDocument(bCanceled, m_oXDocInfo)
        If Not bCanceled AndAlso m_oXDocInfo.IsDocumentLoaded Then m_oXDocInfo.UnloadDocument()
    End Sub

    ''' <summary>Where the loaded document's state changed since it was loaded, its node and its folder's show it.</summary>
    Private Sub RefreshLoadedState()
        If m_oXDocInfo Is Nothing Then Exit Sub
        Dim bState As Boolean = StateOf(m_oXDocInfo)
        If bState = m_bLoadedState Then Exit Sub
        m_bLoadedState = bState
        Dim docNode As TreeNode = FindNode(m_Tree.Nodes, Function(n) n.Tag Is m_oXDocInfo)
        If docNode IsNot Nothing Then MarkState(docNode)
        RaiseEvent XDocInfoVerifiedStateChanged(m_oXDocInfo)
        Dim folderNode As TreeNode = If(docNode Is Nothing, Nothing, docNode.Parent)
        If folderNode IsNot Nothing AndAlso TypeOf folderNode.Tag Is CscXFolder Then
            MarkState(folderNode)
            RaiseEvent XFolderVerifiedStateChanged(DirectCast(folderNode.Tag, CscXFolder))
        End If
    End Sub

    ''' <summary>Tells the host where the selection stands: folder, document (global index) and page, each of its count.</summary>
    Private Sub RaiseNavigation()
        If m_oXRootFolder Is Nothing Then Exit Sub
        Dim nFolder As Integer = If(IsFolderSelected OrElse m_oXDocInfo IsNot Nothing, CurrentFolderIndex(), -1)
        RaiseEvent FolderNavigation(nFolder, m_oXRootFolder.GetTotalFolderCount())
        RaiseEvent DocumentNavigation(If(m_oXDocInfo Is Nothing, -1, m_oXDocInfo.GlobalIndex), m_oXRootFolder.GetTotalDocumentCount())
        RaiseEvent PageNavigation(m_nPageIndex, If(m_oXDocInfo Is Nothing, 0, m_oXDocInfo.PageCount))
    End Sub

    ''' <summary>Tab (Shift+Tab) in the tree is handed to the host, which moves on to its fields.</summary>
    Private Sub Tree_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.Tab Then Exit Sub
        e.Handled = True
        RaiseEvent TabPressedOnBatchTree(e.Shift)
    End Sub

    ''' <summary>A right click selects the node and asks the host for the context menu of its kind.</summary>
    Private Sub Tree_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        If e.Button <> MouseButtons.Right Then Exit Sub
        m_Tree.SelectedNode = e.Node
        Dim p As Point = PointToClient(m_Tree.PointToScreen(e.Location))
        If IsBatchSelected Then
            RaiseEvent ShowContextMenuXBatchWithPos(p.X, p.Y)
        ElseIf IsFolderSelected Then
            RaiseEvent ShowContextMenuXFolderWithPos(p.X, p.Y)
        ElseIf IsDocumentSelected Then
            RaiseEvent ShowContextMenuXDocumentWithPos(p.X, p.Y)
        Else
            RaiseEvent ShowContextMenuXPageWithPos(p.X, p.Y)
        End If
    End Sub

    ''' <summary>The host closes: the loaded document is left as on any change of selection and the tree emptied.</summary>
    Public Sub DeInit()
        LeaveDocument()
        m_oXDocInfo = Nothing
        m_nPageIndex = -1
        m_Tree.Nodes.Clear()
    End Sub

    ''' <summary>The batch is closed: the tree is emptied and nothing is loaded.</summary>
    Public Sub ClearBatch()
        m_oXDocInfo = Nothing
        m_nPageIndex = -1
        m_Tree.Nodes.Clear()
        m_oXRootFolder = Nothing
    End Sub

    ''' <summary>Lets the batch go.</summary>
    Public Sub ClearBatchObject()
        m_oXRootFolder = Nothing
        m_oProject = Nothing
    End Sub

#Region "The designer's file lists"
    ''' <summary>The icons of the maker's tree; kept as set (the tree here shows texts and colours).</summary>
    Public Property BatchIcon As Icon
    Public Property BatchInvalidIcon As Icon
    Public Property DocumentIcon As Icon
    Public Property DocumentCutIcon As Icon
    Public Property DocumentInvalidIcon As Icon
    Public Property DocumentInvalidCutIcon As Icon
    Public Property FolderIcon As Icon
    Public Property FolderCutIcon As Icon
    Public Property FolderInvalidIcon As Icon
    Public Property FolderInvalidCutIcon As Icon
    Public Property PageIcon As Icon
    Public Property PageCutIcon As Icon
    Public Property PagePDFIcon As Icon
    Public Property TrainedDocumentIcon As Icon
    Public Property TrainedDocumentCutIcon As Icon
    Public Property TrainedDocumentInvalidIcon As Icon
    Public Property TrainedDocumentInvalidCutIcon As Icon

    Public Function GetTreeListCount() As Integer
        Return Rows().Count
    End Function

    Private ReadOnly m_CellTexts As New Dictionary(Of TreeNode, Dictionary(Of Integer, String))

    ''' <summary>Sets the text of a column of a row; the node shows the texts of its columns.</summary>
    Public Sub SetCellText(ByVal nIndex As Integer, ByVal nColumn As Integer, ByVal sText As String)
        Dim nodes As List(Of TreeNode) = Rows()
        If nIndex < 0 OrElse nIndex >= nodes.Count Then Exit Sub
        Dim node As TreeNode = nodes(nIndex)
        Dim columns As Dictionary(Of Integer, String) = Nothing
        If Not m_CellTexts.TryGetValue(node, columns) Then
            columns = New Dictionary(Of Integer, String) From {{0, node.Text}}
            m_CellTexts(node) = columns
        End If
        columns(nColumn) = If(sText, "")
        node.Text = String.Join("  ", columns.OrderBy(Function(c) c.Key).Select(Function(c) c.Value.Trim()).Where(Function(t) t <> ""))
    End Sub

    ''' <summary>Sets the text of a column of the selected row.</summary>
    Public Sub SetCellText(ByVal nColumn As Integer, ByVal sText As String)
        If m_Tree.SelectedNode IsNot Nothing Then SetCellText(Rows().IndexOf(m_Tree.SelectedNode), nColumn, sText)
    End Sub

    ''' <summary>The picture of a column of the selected row; kept (the tree shows texts).</summary>
    Public Sub SetCellPictureIDispatch(ByVal nColumn As Integer, ByVal oPicture As Object)
    End Sub

    ''' <summary>The kind of the selected object.</summary>
    Public Function GetObjectType() As Galtarix.Mailroom.Common.BatchEditing.ObjectType
        Dim eObjectType As Galtarix.Mailroom.Common.BatchEditing.ObjectType
        GetSelectedObject(eObjectType, 0, 0)
        Return eObjectType
    End Function

    Public Function GetSelectedDocumentCount() As Integer
        Return If(IsDocumentSelected, 1, 0)
    End Function

    Public Function GetSelectedFolderCount() As Integer
        Return If(IsFolderSelected Or IsBatchSelected, 1, 0)
    End Function

    Public ReadOnly Property IsBatchMultiSelected() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsMultiplePageSelected() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property AreDocumentsSelected() As Boolean
        Get
            Return IsDocumentSelected
        End Get
    End Property

    Public ReadOnly Property ArePagesSelected() As Boolean
        Get
            Return IsPageSelected
        End Get
    End Property

    ''' <summary>The identifiers (global index; the batch "-1") of the selected objects of a kind.</summary>
    Public Function GetSelected(ByVal eObjectType As Galtarix.Mailroom.Common.BatchEditing.ObjectType) As List(Of String)
        Dim ids As New List(Of String)
        Dim eSelected As Galtarix.Mailroom.Common.BatchEditing.ObjectType
        Dim nGlobalIndex, nPageIndex As Integer
        GetSelectedObject(eSelected, nGlobalIndex, nPageIndex)
        If eSelected = Galtarix.Mailroom.Common.BatchEditing.ObjectType.Batch AndAlso eObjectType = Galtarix.Mailroom.Common.BatchEditing.ObjectType.Folder Then
            ids.Add("-1")
        ElseIf eSelected = eObjectType AndAlso eSelected <> Galtarix.Mailroom.Common.BatchEditing.ObjectType.None Then
            ids.Add(nGlobalIndex.ToString())
        End If
        Return ids
    End Function

    Public Function GetXDocInfoByIdentifier(ByVal sIdentifier As String) As CscXDocInfo
        Dim nIndex As Integer
        If m_oXRootFolder Is Nothing OrElse Not Integer.TryParse(sIdentifier, nIndex) Then Return Nothing
        If nIndex < 0 OrElse nIndex >= m_oXRootFolder.GetTotalDocumentCount() Then Return Nothing
        Return m_oXRootFolder.GetDocInfoByGlobalIndex(nIndex)
    End Function

    Public Function GetXDocInfosByIdentifiers(ByVal identifiers As List(Of String)) As List(Of CscXDocInfo)
        Return identifiers.Select(Function(id) GetXDocInfoByIdentifier(id)).Where(Function(d) d IsNot Nothing).ToList()
    End Function

    ''' <summary>The folder of an identifier ("-1": the root folder).</summary>
    Public Function GetXFolderByIdentifier(ByVal sIdentifier As String) As CscXFolder
        If sIdentifier = "-1" Then Return m_oXRootFolder
        Dim node As TreeNode = FindNode(m_Tree.Nodes, Function(n) TypeOf n.Tag Is CscXFolder AndAlso DirectCast(n.Tag, CscXFolder).GlobalIndex.ToString() = sIdentifier)
        Return If(node Is Nothing, Nothing, DirectCast(node.Tag, CscXFolder))
    End Function

    ''' <summary>Selects an object: the batch, a folder or document of a global index, or a page of a document.</summary>
    Public Sub SelectObject(ByVal eObjectType As Galtarix.Mailroom.Common.BatchEditing.ObjectType, ByVal nGlobalIndex As Integer, ByVal nPageIndex As Integer)
        Select Case eObjectType
            Case Galtarix.Mailroom.Common.BatchEditing.ObjectType.Batch
                SelectAll()
            Case Galtarix.Mailroom.Common.BatchEditing.ObjectType.Folder
                GotoFolder(nGlobalIndex)
            Case Galtarix.Mailroom.Common.BatchEditing.ObjectType.Document
                GotoDocument(nGlobalIndex)
            Case Galtarix.Mailroom.Common.BatchEditing.ObjectType.Page
                GotoDocument(nGlobalIndex)
                GotoPage(nPageIndex)
        End Select
    End Sub

    ''' <summary>Selects the batch node (the tree selects one node at a time).</summary>
    Public Sub SelectAll()
        If m_Tree.Nodes.Count > 0 Then m_Tree.SelectedNode = m_Tree.Nodes(0)
    End Sub

    Public Sub GotoDocumentInTree(ByVal eOption As GotoOptions)
        GotoDocument(eOption)
    End Sub

    ''' <summary>Shows the batch again as it now stands.</summary>
    Public Sub RefreshBatch()
        If m_oXRootFolder IsNot Nothing Then InitBatch(m_oXRootFolder, m_oProject)
    End Sub

    ''' <summary>Shows the folders' names again.</summary>
    Public Sub UpdateFolderNaming()
        RefreshBatch()
    End Sub

    ' The batch editing of the maker's tree (create, cut, copy, paste, split, merge, delete, rotate, add files, rename)
    ' is not offered by this tree: none of it can be done, and the commands leave the batch as it is.
    Public ReadOnly Property CanAddDocument As Boolean = False
    Public ReadOnly Property CanAddPage As Boolean = False
    Public ReadOnly Property CanCreateDocument As Boolean = False
    Public ReadOnly Property CanCreateFolder As Boolean = False
    Public ReadOnly Property CanCut As Boolean = False
    Public ReadOnly Property CanCopy As Boolean = False
    Public ReadOnly Property CanPaste As Boolean = False
    Public ReadOnly Property CanDelete As Boolean = False
    Public ReadOnly Property CanSplitDocument As Boolean = False
    Public ReadOnly Property CanSplitFolder As Boolean = False
    Public ReadOnly Property CanMergeDocument As Boolean = False
    Public ReadOnly Property CanMergeFolder As Boolean = False

    Public Sub AddDocument(ByVal filenames As IEnumerable(Of String))
    End Sub

    Public Sub AddPage(ByVal sFilename As String)
    End Sub

    Public Sub CreateDocument()
    End Sub

    Public Sub CreateFolder()
    End Sub

    Public Sub Cut()
    End Sub

    Public Sub Copy()
    End Sub

    Public Sub Paste()
    End Sub

    Public Sub Delete()
    End Sub

    Public Sub Split()
    End Sub

    Public Sub Merge()
    End Sub

    Public Sub Rotate(ByVal eRotation As CscXDocRotationTypeEnum)
    End Sub

    Public Sub RenameFolder()
    End Sub
#End Region

End Class
