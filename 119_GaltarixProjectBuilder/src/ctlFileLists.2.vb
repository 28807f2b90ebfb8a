' Exposes whichever document source is active, chosen by m_CurrentFileList, to the rest of the
' program through one common interface. The four tree lists (selection, trainset, extraction
' trainset, new samples) hold an integer in each row's ItemData, and DocNodeByIndex turns that
' integer into a node from the collection that backs the list; the batch view uses global document
' indexes instead. Setting Project saves or closes the state kept for the old project, builds the
' field chooser for the new one and clears the cached list state. CheckFoldering reloads the
' current test folder after a foldering change and then restores the batch view selection it
' captured beforehand.
#Region "Imports section"
Imports System.Collections.Generic
Imports Galtarix.Image
Imports Galtarix.Cascade.Image.UserInterface
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.AxStat
Imports Galtarix.Cascade.XDoc

Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Shared.ManageOperators
Imports Galtarix.Mailroom.Shared
Imports Infragistics.Win.Misc
Imports Galtarix.Mailroom.Shared.file_utils
Imports UsageLogging
#End Region

Partial Friend Class ctlFileLists
    Inherits System.Windows.Forms.UserControl

#Region "Component interface"

    Public WithEvents picPdfFile As System.Windows.Forms.PictureBox
#End Region

#Region "Events"

#End Region

#Region "Public functions"

    ''' <summary>
    ''' The event name is kept in m_sScriptPropEvent and appended in parentheses to both the caption
    ''' and the tooltip of the TestScriptRuntimeEvents tool, so an event named X shows as the
    ''' localized tool text followed by " (X)".
    ''' </summary>
    Public Sub SetScriptEvent(ByVal eventname As String)
        m_sScriptPropEvent = eventname
        utmFileLists.Tools.Item("TestScriptRuntimeEvents").SharedProps.Caption = FrmMainResources.frmMain_lng.TOOL_TestScriptRuntimeEvents & " (" & m_sScriptPropEvent & ")"
        utmFileLists.Tools.Item("TestScriptRuntimeEvents").SharedProps.ToolTipText = FrmMainResources.frmMain_lng.TOOL_TestScriptRuntimeEvents & " (" & m_sScriptPropEvent & ")"

    End Sub

    Public Sub CheckFoldering()

        ' The selected document and folder are captured before LoadTestFolder rebuilds the view,
        ' so the same object can be reselected afterwards through its global index.
        Dim oXDocInfo As CscXDocInfo = BatchView.XDocInfo
        Dim oXFolder As CscXFolder = BatchView.XFolder

        'If currently selected test folder was set manual change it to auto
        If m_CurrentTestFolder IsNot Nothing AndAlso m_CurrentTestFolder.DocType <> clsTestFolder.eFileType.ftTXT Then
            m_CurrentTestFolder.DocType = clsTestFolder.eFileType.ftAuto
        End If
        ' With foldering off, an XFD type becomes XDC and the captured folder is discarded, so
        ' only a document selection can be restored below.
        If Not m_oProject.FolderingEnabled AndAlso m_CurrentTestFolder IsNot Nothing Then
            If m_CurrentTestFolder.DocType = clsTestFolder.eFileType.ftXFD Then
                m_CurrentTestFolder.DocType = clsTestFolder.eFileType.ftXDC
            End If
            oXFolder = Nothing
        End If

        ' The folder is reloaded with its possibly changed type, and the header text is updated to
        ' match.
        Call LoadTestFolder(m_CurrentTestFolder)
        SetHeaderTextFromTestFolder()
        ' A captured document takes precedence over a captured folder, and if neither was captured
        ' nothing is reselected.
        If oXDocInfo IsNot Nothing Then
            BatchView.SelectObject(Galtarix.Mailroom.Common.BatchEditing.ObjectType.Document, oXDocInfo.GlobalIndex, 0)
        ElseIf oXFolder IsNot Nothing Then
            BatchView.SelectObject(Galtarix.Mailroom.Common.BatchEditing.ObjectType.Folder, oXFolder.GlobalIndex, 0)
        End If
    End Sub

    ''' <summary>
    ''' Returns the WithEvents field m_XRootFolder, not BatchView.XRootFolder, which the other
    ''' members in this file use.
    ''' </summary>
    Public ReadOnly Property XRootFolder() As CscXFolder
        Get
            Return m_XRootFolder
        End Get
    End Property

    ''' <summary>
    ''' Only the XFolder source returns a real path, the current test folder's. The trainset source
    ''' returns the first row's ItemDataString, or "" when the list is empty, and every other source
    ''' returns "".
    ''' </summary>
    Public ReadOnly Property Folder() As String
        Get
            Select Case m_CurrentFileList
                Case modMain.DocViewerSource.DocViewerFromXFolder
                    Return m_CurrentTestFolder.Path
                Case modMain.DocViewerSource.DocViewerFromSelection
                    Return ""
                Case modMain.DocViewerSource.DocViewerFromTrainset
                    If Tree_Trainset.ListCount > 0 Then
                        Return Tree_Trainset.ItemDataString(0)
                    End If
                    Return ""
                Case modMain.DocViewerSource.DocViewerFromMyNewSamples
                    Return ""
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Persists the generic filter options to their data set, and does nothing when no options
    ''' object exists.
    ''' </summary>
    Public Sub SaveChanges()
        If m_oFilterOptionsGeneric IsNot Nothing Then
            m_oFilterOptionsGeneric.SaveToDataSet()
        End If
    End Sub

    Public Property Project() As CscProject
        Get
            Return m_oProject
        End Get
        Set(ByVal value As CscProject)
            ' The state tied to the outgoing project is released first: an open new-samples
            ' database is closed and dropped, and the filter options are saved, all before
            ' m_oProject is replaced.
            If m_oNewSamplesDB IsNot Nothing Then
                If m_oNewSamplesDB.IsOpen Then
                    m_oNewSamplesDB.Close()
                End If
                m_oNewSamplesDB = Nothing
            End If
            If m_oFilterOptionsGeneric IsNot Nothing Then
                m_oFilterOptionsGeneric.SaveToDataSet()
            End If
            m_oProject = value
            ' The field chooser is recreated and rendered into BatchView even when value is
            ' Nothing, and the cached view options are cleared.
            m_FieldChooser = FieldChooser.Create(m_oProject, m_oResMgr)
            m_FieldChooser.Render(BatchView, True)
            m_ViewOptions = Nothing
            If m_oProject IsNot Nothing Then
                m_oNewSamplesDB = New NewSamplesDatabase()
                m_oNewSamplesDB.MsgBoxTitle = modMain.m_IOEM.MsgBoxTitle
                m_bDisplaySpecificSamples = False
                ' The view mode is chosen only once for this control, guarded by m_bBatchViewSet,
                ' and only for a project that has a file name: batch view when foldering is
                ' enabled, document view otherwise.
                If Not String.IsNullOrEmpty(m_oProject.FileName) AndAlso Not m_bBatchViewSet Then
                    If m_oProject.FolderingEnabled Then
                        ViewMode = eViewMode.Batch
                    Else
                        ViewMode = eViewMode.Document
                    End If
                    m_bBatchViewSet = True
                End If
            End If
            ' The "Close New Samples" state button is checked, then trainset, extraction trainset,
            ' selection and classification state are cleared, and the tools are re-enabled to
            ' match the new project.
            Dim oTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = CType(utmFileLists.Tools.Item("Close New Samples"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
            oTool.Checked = True
            ClearTrainSetObjects()
            ClearExtractionTrainsetObject()
            m_bExtractionTrainingsetLoaded = False
            ClearSelectionObjects()
            ClearClsResults()
            EnableTools()
        End Set
    End Property

    ''' <summary>
    ''' Reads the ItemData of the active list's focused row, or the batch view's global document
    ''' index, and resolves it through DocNodeByIndex. For example, if the focused row holds
    ''' ItemData 7, the result is DocNodeByIndex(7). No focused row, no document or an unhandled
    ''' source leaves -1, and the property returns Nothing.
    ''' </summary>
    Public ReadOnly Property DocNode() As CscDocNode
        Get
            Dim nIndex As Integer = -1
            Select Case m_CurrentFileList
                Case modMain.DocViewerSource.DocViewerFromSelection
                    If Tree_Selection.ListIndex > -1 Then
                        nIndex = Tree_Selection.ItemData(Tree_Selection.ListIndex)
                    End If
                Case modMain.DocViewerSource.DocViewerFromTrainset
                    If Tree_Trainset.ListIndex > -1 Then
                        nIndex = Tree_Trainset.ItemData(Tree_Trainset.ListIndex)
                    End If
                Case modMain.DocViewerSource.DocViewerFromExtrationTrainset
                    If Tree_Extraction.ListIndex > -1 Then
                        nIndex = Tree_Extraction.ItemData(Tree_Extraction.ListIndex)
                    End If
                Case modMain.DocViewerSource.DocViewerFromMyNewSamples
                    If Tree_NewSamples.ListIndex > -1 Then
                        nIndex = Tree_NewSamples.ItemData(Tree_NewSamples.ListIndex)
                    End If
                Case modMain.DocViewerSource.DocViewerFromXFolder
                    If BatchView.XDocInfo IsNot Nothing Then
                        nIndex = BatchView.XDocInfo.GlobalIndex
                    End If
            End Select
            If nIndex > -1 Then
                Return DocNodeByIndex(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Counts the selected rows of the active tree list. The batch view always reports 0, so
    ''' callers that loop over GetSelectedDocNodeByIndex get no nodes for it.
    ''' </summary>
    Public Function GetSelectedDocNodeCount() As Integer
        Select Case m_CurrentFileList
            Case modMain.DocViewerSource.DocViewerFromSelection
                Return Tree_Selection.SelCount
            Case modMain.DocViewerSource.DocViewerFromTrainset
                Return Tree_Trainset.SelCount
            Case modMain.DocViewerSource.DocViewerFromExtrationTrainset
                Return Tree_Extraction.SelCount
            Case modMain.DocViewerSource.DocViewerFromMyNewSamples
                Return Tree_NewSamples.SelCount
            Case modMain.DocViewerSource.DocViewerFromXFolder
                Return 0
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' SelIndex is a position within the selection, from 0 to GetSelectedDocNodeCount minus 1.
    ''' ListSelection maps it to a list row, and ItemData maps that row to a collection index. For
    ''' the batch view nIndex stays -1 and the function returns Nothing.
    ''' </summary>
    Public Function GetSelectedDocNodeByIndex(ByVal SelIndex As Integer) As CscDocNode
        Dim nIndex As Integer = -1
        Select Case m_CurrentFileList
            Case modMain.DocViewerSource.DocViewerFromSelection
                nIndex = Tree_Selection.ItemData(Tree_Selection.ListSelection(SelIndex))
            Case modMain.DocViewerSource.DocViewerFromTrainset
                nIndex = Tree_Trainset.ItemData(Tree_Trainset.ListSelection(SelIndex))
            Case modMain.DocViewerSource.DocViewerFromExtrationTrainset
                nIndex = Tree_Extraction.ItemData(Tree_Extraction.ListSelection(SelIndex))
            Case modMain.DocViewerSource.DocViewerFromMyNewSamples
                nIndex = Tree_NewSamples.ItemData(Tree_NewSamples.ListSelection(SelIndex))
            Case modMain.DocViewerSource.DocViewerFromXFolder
        End Select
        If nIndex > -1 Then
            Return DocNodeByIndex(nIndex)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' In the batch view, a selected batch raises the folder event with the root folder, a selected
    ''' folder raises it with that folder, and otherwise the selected document is loaded. The tree
    ''' lists re-show their focused row.
    ''' </summary>
    Public Sub RefreshCurrentDocument()
        Select Case m_CurrentFileList
            Case modMain.DocViewerSource.DocViewerFromXFolder
                If BatchView.IsBatchSelected Then
                    RaiseEvent DocNodeCaretChangedToFolder(BatchView.XRootFolder)
                ElseIf BatchView.IsFolderSelected Then
                    RaiseEvent DocNodeCaretChangedToFolder(BatchView.XFolder)
                Else
                    BatchView_LoadDocument(BatchView.XDocInfo)
                End If
            Case modMain.DocViewerSource.DocViewerFromTrainset
                Tree_Trainset_Show(Tree_Trainset.ListIndex)
            Case modMain.DocViewerSource.DocViewerFromExtrationTrainset
                Tree_Extraction_Show(Tree_Extraction.ListIndex)
            Case modMain.DocViewerSource.DocViewerFromSelection
                Tree_Selection_Show(Tree_Selection.ListIndex)
            Case modMain.DocViewerSource.DocViewerFromMyNewSamples
                Tree_NewSamples_Show(Tree_NewSamples.ListIndex)
        End Select
    End Sub

    ''' <summary>
    ''' Tree sources report their row count. The batch view reports the total document count under
    ''' the root folder, or 0 when there is no root. An unhandled source returns the Integer default
    ''' of 0.
    ''' </summary>
    Public ReadOnly Property DocNodeCount() As Integer
        Get
            Dim nCount As Integer
            Select Case m_CurrentFileList
                Case modMain.DocViewerSource.DocViewerFromSelection
                    nCount = Tree_Selection.ListCount
                Case modMain.DocViewerSource.DocViewerFromTrainset
                    nCount = Tree_Trainset.ListCount
                Case modMain.DocViewerSource.DocViewerFromExtrationTrainset
                    nCount = Tree_Extraction.ListCount
                Case modMain.DocViewerSource.DocViewerFromMyNewSamples
                    nCount = Tree_NewSamples.ListCount
                Case modMain.DocViewerSource.DocViewerFromXFolder
                    If BatchView.XRootFolder Is Nothing Then
                        nCount = 0
                    Else
                        nCount = BatchView.XRootFolder.GetTotalDocumentCount()
                    End If
            End Select
            Return nCount
        End Get
    End Property

    ''' <summary>
    ''' This is the default property, so ctl(i) resolves here. How Index is read depends on the
    ''' source: the selection list picks the benchmark list or the clustered list by m_SelListMode
    ''' and returns Nothing in any other mode; the extraction trainset indexes the root document's
    ''' subnodes; the batch view treats Index as a global index and converts the XDocInfo to a
    ''' CscDocNode.
    ''' </summary>
    Default Public ReadOnly Property DocNodeByIndex(ByVal Index As Integer) As CscDocNode
        Get
            Dim oXDocInfo As CscXDocInfo
            Select Case m_CurrentFileList
                Case modMain.DocViewerSource.DocViewerFromSelection
                    Select Case m_SelListMode
                        Case eSelectionSource.SelectionSourceBenchmark
                            Return m_SelNodeList(Index)
                        Case eSelectionSource.SelectionSourceImgClustering
                            Return m_SelNodesClustered(Index)
                    End Select
                Case modMain.DocViewerSource.DocViewerFromTrainset
                    Return m_TrainList(Index)
                Case modMain.DocViewerSource.DocViewerFromExtrationTrainset
                    Return m_ExtractionTrainingFDS.RootDoc.Subnodes.ItemByIndex(Index)
                Case modMain.DocViewerSource.DocViewerFromMyNewSamples
                    Return m_oTrainDocNodes(Index)
                Case modMain.DocViewerSource.DocViewerFromXFolder
                    oXDocInfo = BatchView.XRootFolder.GetDocInfoByGlobalIndex(Index)
                    Return modHelpers.ConvertXDocInfo2DocNode(m_oProject, oXDocInfo)
            End Select
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Yields the same index that DocNode resolves. The batch view gives -1 when no document is
    ''' selected, and an unhandled source gives 0.
    ''' </summary>
    Public ReadOnly Property DocNodeIndex() As Integer
        Get
            Dim nIndex As Integer
            Select Case m_CurrentFileList
                Case modMain.DocViewerSource.DocViewerFromSelection
                    nIndex = Tree_Selection.ItemData(Tree_Selection.ListIndex)
                Case modMain.DocViewerSource.DocViewerFromTrainset
                    nIndex = Tree_Trainset.ItemData(Tree_Trainset.ListIndex)
                Case modMain.DocViewerSource.DocViewerFromExtrationTrainset
                    nIndex = Tree_Extraction.ItemData(Tree_Extraction.ListIndex)
                Case modMain.DocViewerSource.DocViewerFromMyNewSamples
                    nIndex = Tree_NewSamples.ItemData(Tree_NewSamples.ListIndex)
                Case modMain.DocViewerSource.DocViewerFromXFolder
                    If BatchView.XDocInfo Is Nothing Then
                        nIndex = -1
                    Else
                        nIndex = BatchView.XDocInfo.GlobalIndex
                    End If
            End Select
            Return nIndex
        End Get
    End Property

    ''' <summary>
    ''' Returns m_SelViewIndex unchanged.
    ''' </summary>
    Public ReadOnly Property SelViewIndex() As Integer
        Get
            Return m_SelViewIndex
        End Get
    End Property

#End Region

#Region "Private members"

    ''' <summary>
    ''' Declared WithEvents so this control can handle the root folder's events; read through
    ''' XRootFolder.
    ''' </summary>
    Private WithEvents m_XRootFolder As CscXFolder

    ''' <summary>
    ''' The filter options and import dialogs are held WithEvents so their events can be handled in
    ''' this class.
    ''' </summary>
    Private WithEvents m_oDlgFilterOptions As dlgFilterOptions
    Private WithEvents m_oDlgImport As Galtarix.ProjectExtension.dlgImportSKB

#End Region
End Class
