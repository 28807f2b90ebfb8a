' Runs one long batch job at a time (training, classification, OCR, extraction, processing or
' learn-set copying) inside a modal progress form on the UI thread, with a count label and a
' Cancel button. Each public entry method stores its inputs in fields, sets m_Action, resets the
' bar and calls ShowDialog. The Load handler starts Timer1, and its first tick dispatches on
' m_Action to a project call or to one of the Internal routines, then closes the form. Progress
' comes either from loops in this class or from the project's Classifying and Training events.
' Application.DoEvents keeps the form painting and lets btnCancel set m_bCancel, which every loop
' and event handler polls. An error caught in the tick is stored in the m_Err fields and raised
' again by the entry method once ShowDialog returns, so the caller receives it.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.Misc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Shared
Imports Galtarix.Locator


Friend Class dlgProgress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up localized message text by key from the dlgProgress_lng resources of this assembly;
    ''' the strings passed to GetString are resource names, and a missing key yields Nothing.
    ''' </summary>
    Private m_oResMgr As System.Resources.ResourceManager = _
    New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgProgress_lng", GetType(dlgProgress).Module.Assembly)
    ''' <summary>
    ''' WithEvents wires the m_Project_ handlers whenever a project is assigned; setting the field
    ''' to Nothing at the end of the tick detaches them again.
    ''' </summary>
    Private WithEvents m_Project As CscProject

    ''' <summary>
    ''' Set only by btnCancel, reset to False by each entry method, polled by the work loops and
    ''' copied into the ByRef bCancel of project progress events.
    ''' </summary>
    Private m_bCancel As Boolean
    ''' <summary>
    ''' Input for the Train, Classify and ClassifyXDocs actions.
    ''' </summary>
    Private m_FDS As CscFileDocSet
    ''' <summary>
    ''' Holds the caller's own list, passed ByRef, so the truncation done on cancel by the OCR and
    ''' Selection routines is visible to the caller.
    ''' </summary>
    Private m_XDocInfos As System.Collections.Generic.List(Of CscXDocInfo)
	Private m_DocNodes As List(Of CscDocNode)
	''' <summary>
	''' Root folder for the recursive extract-and-validate action.
	''' </summary>
	Private m_oXFolder As Galtarix.Cascade.XDoc.CscXFolder
    Private m_ViewName As String
    ''' <summary>
    ''' True while the tick runs a job; the guarded entry methods throw if it is set, and a tick
    ''' that finds it set does nothing.
    ''' </summary>
    Private m_bInUse As Boolean
    Private m_ViewOptions As clsViewOptions
    Private m_ProfileId As Integer

    ''' <summary>
    ''' These five values are captured from Err in the tick's Catch block and replayed with
    ''' Err.Raise after ShowDialog returns.
    ''' </summary>
    Private m_ErrNumber As Integer
    Private m_ErrSource As String
    Private m_ErrDescription As String
    Private m_ErrHelpFile As String
    Private m_ErrHelpContext As Object

    ''' <summary>
    ''' Chosen by the entry method before ShowDialog; read by the tick to pick the job and by the
    ''' Classifying handler to decide who owns the progress bar.
    ''' </summary>
    Private m_Action As eAction


    ''' <summary>
    ''' Checks the documents before showing the dialog: an empty list only shows a message, a
    ''' write-protected folder aborts, and if any document already holds recognized words the user
    ''' picks whether to overwrite it, skip it, or cancel.
    ''' </summary>
    Public Sub OCRFolder(ByVal Project As CscProject, ByVal ProfileId As Integer, ByRef XDocInfos As System.Collections.Generic.List(Of CscXDocInfo), ByVal Caption As String, ByVal StateMsg As String, ByVal pfrmParent As Form)

        ' Assigned before the empty check so the field refers to the caller's list in every case.
        m_XDocInfos = XDocInfos
        If XDocInfos.Count = 0 Then
            MessageBox.Show(m_oResMgr.GetString("No documents to process OCR."), m_IOEM.MsgBoxTitle)
            Return
        End If

        ' Check for OCR
        Dim i As Integer
        Dim bOCR As Boolean
        Dim sFolder As String = ""
        Dim sPath As String
        Dim oFileInfo As FileInfo
        bOCR = False
        ' The writability check runs only when the folder changes from the previous file. For
        ' example, files in A, A, B, A are checked for A, B, A, which is three checks for four
        ' files.
        For i = 0 To XDocInfos.Count - 1
            oFileInfo = New FileInfo(XDocInfos(i).FileName)
            sPath = oFileInfo.DirectoryName
            If sPath <> sFolder Then
                If IsPathWriteable(XDocInfos(i).FileName) = False Then
                    MsgBox(m_oResMgr.GetString("folder write protected"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                    Exit Sub
                End If
                sFolder = sPath
            End If
            ' Once one document with words is found, representations are no longer inspected, but
            ' the loop keeps checking folders.
            If bOCR = False Then
                ' A document counts as already recognized only if its first representation has at
                ' least one word.
                If m_XDocInfos(i).XDocument.Representations.Count > 0 Then
                    If m_XDocInfos(i).XDocument.Representations(0).Words.Count > 0 Then bOCR = True
                End If
            End If
        Next
        Dim result As DialogResult
        ' Yes selects the overwrite action, No OCRs only documents without words, and Cancel
        ' returns before anything is changed.
        If bOCR = True Then
            result = MessageBox.Show(m_oResMgr.GetString("Overwrite OCR?"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If result = DialogResult.Cancel Then
                Exit Sub
            ElseIf result = DialogResult.Yes Then
                m_Action = eAction.ActionOCRFolderOverwrite
            Else
                m_Action = eAction.ActionOCRFolder
            End If
        Else
            m_Action = eAction.ActionOCRFolder
        End If

        Me.Text = Caption
        Me.lblStateMsg.Text = StateMsg

		m_Project = Project
        m_ProfileId = ProfileId

		' The reset keeps a cancel from a previous run from stopping this one at once; 0 to 100 is
		' only a placeholder until the job sets its real maximum.
		m_bCancel = False
		Me.ProgressBar1.Maximum = 100
		Me.ProgressBar1.Value = 0
        ' Blocks until the tick calls Close, so the whole job runs inside this call.
        Me.ShowDialog(pfrmParent)

        ' Under Option Strict Off any nonzero error number counts as True, which raises the error
        ' the tick recorded.
        If m_ErrNumber Then
            Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
        End If
    End Sub


    ''' <summary>
    ''' Classifies the listed documents through the main form; on cancel the list keeps only the
    ''' entries already handled.
    ''' </summary>
    Public Sub ClassifyMulti(ByRef Proj As CscProject, ByRef XDocInfos As System.Collections.Generic.List(Of CscXDocInfo), ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

        Me.Text = Caption
        Me.lblStateMsg.Text = StateMsg

        m_Project = Proj

        m_XDocInfos = XDocInfos
        m_bCancel = False
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Value = 0
        m_Action = eAction.ActionClassifySelection
        Me.ShowDialog(pfrmParent)
        If m_ErrNumber Then
            Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
        End If
    End Sub


	''' <summary>
	''' Classifies the given document nodes; unlike the list of infos, this list is not shortened on
	''' cancel.
	''' </summary>
	Public Sub ClassifySelectedDocNodes(ByRef Proj As CscProject, ByRef DocNodes As List(Of CscDocNode), ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

		Me.Text = Caption
		Me.lblStateMsg.Text = StateMsg

		m_Project = Proj

		m_DocNodes = DocNodes
		m_bCancel = False
		Me.ProgressBar1.Maximum = 100
		Me.ProgressBar1.Value = 0
		m_Action = eAction.ActionClassifySelectedDocNodes
		Me.ShowDialog(pfrmParent)
		If m_ErrNumber Then
			Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
		End If
	End Sub


	''' <summary>
	''' Extracts the listed documents through the main form; on cancel the list keeps only the
	''' entries already handled.
	''' </summary>
	Public Sub ExtractMulti(ByRef Proj As CscProject, ByRef XDocInfos As System.Collections.Generic.List(Of CscXDocInfo), ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

		Me.Text = Caption
		Me.lblStateMsg.Text = StateMsg

		m_Project = Proj

		m_XDocInfos = XDocInfos
		m_bCancel = False
		Me.ProgressBar1.Maximum = 100
		Me.ProgressBar1.Value = 0
        m_Action = eAction.ActionExtractSelection
        Me.ShowDialog(pfrmParent)
		If m_ErrNumber Then
			Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
		End If
	End Sub

	''' <summary>
	''' Extracts the given document nodes; the list is left intact on cancel.
	''' </summary>
	Public Sub ExtractSelectedDocNodes(ByRef Proj As CscProject, ByRef DocNodes As List(Of CscDocNode), ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

		Me.Text = Caption
		Me.lblStateMsg.Text = StateMsg

		m_Project = Proj

		m_DocNodes = DocNodes
		m_bCancel = False
		Me.ProgressBar1.Maximum = 100
		Me.ProgressBar1.Value = 0
		m_Action = eAction.ActionExtractSelectedDocNodes
		Me.ShowDialog(pfrmParent)
		If m_ErrNumber Then
			Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
		End If
	End Sub

	''' <summary>
	''' Extracts and validates m_oXFolder and all folders below it, children before parents.
	''' </summary>
	Public Sub ExtractFolderRecursive(ByVal Proj As CscProject, ByVal oXFolder As Galtarix.Cascade.XDoc.CscXFolder, ByVal Caption As String, ByVal StateMsg As String, ByVal pfrmParent As Form)

		Me.Text = Caption
		Me.lblStateMsg.Text = StateMsg

		m_Project = Proj

		m_oXFolder = oXFolder

		m_bCancel = False
		Me.ProgressBar1.Maximum = 100
		Me.ProgressBar1.Value = 0
		m_Action = eAction.ActionExtractFolderRecursive
		Me.ShowDialog(pfrmParent)
		If m_ErrNumber Then
			Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
		End If
	End Sub


    ''' <summary>
    ''' Runs the main form's full processing on each listed document; on cancel the list keeps only
    ''' the entries already handled.
    ''' </summary>
    Public Sub ProcessMulti(ByRef Proj As CscProject, ByRef XDocInfos As System.Collections.Generic.List(Of CscXDocInfo), ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

        Me.Text = Caption
        Me.lblStateMsg.Text = StateMsg

        m_Project = Proj

        m_XDocInfos = XDocInfos
        m_bCancel = False
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Value = 0
        m_Action = eAction.ActionProcessSelection
        Me.ShowDialog(pfrmParent)
        If m_ErrNumber Then
            Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
        End If
    End Sub

    ''' <summary>
    ''' Runs full processing on the given nodes; the list is left intact on cancel.
    ''' </summary>
    Public Sub ProcessSelectedDocNodes(ByRef Proj As CscProject, ByRef DocNodes As List(Of CscDocNode), ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

        Me.Text = Caption
        Me.lblStateMsg.Text = StateMsg

        m_Project = Proj

        m_DocNodes = DocNodes
        m_bCancel = False
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Value = 0
        m_Action = eAction.ActionProcessSelectedDocNodes
        Me.ShowDialog(pfrmParent)
        If m_ErrNumber Then
            Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
        End If
    End Sub

	''' <summary>
	''' Classifies every XDoc leaf below the document set's root, with this class driving the bar
	''' and the count.
	''' </summary>
	Public Sub ClassifyXDocs(ByRef Proj As CscProject, ByRef DocSet As CscFileDocSet, ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

        ' Refuses to start while a job is still running in this instance.
        If m_bInUse = True Then Throw New Exception(m_oResMgr.GetString("Progress dialog already active."))

        Me.Text = Caption
		Me.lblStateMsg.Text = StateMsg

		m_Project = Proj

		m_FDS = DocSet
		m_bCancel = False
		Me.ProgressBar1.Maximum = 100
		Me.ProgressBar1.Value = 0
		m_Action = eAction.ActionClassifyXDocs
		Me.ShowDialog(pfrmParent)
		If m_ErrNumber Then
			Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
		End If
	End Sub

    ''' <summary>
    ''' Copies the existing learn set, using the source path, target path and file mask from the
    ''' view options.
    ''' </summary>
    Public Sub CopyLearnSet(ByRef Proj As CscProject, ByRef ViewOptions As clsViewOptions, ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

        If m_bInUse = True Then Throw New Exception(m_oResMgr.GetString("Progress dialog already active."))

        Me.Text = Caption
        Me.lblStateMsg.Text = StateMsg

        m_Project = Proj

        m_ViewOptions = ViewOptions
        m_bCancel = False

        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Value = 0
        m_Action = eAction.ActionCopyLearnSet
        Me.ShowDialog(pfrmParent)
        If m_ErrNumber Then
            Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
        End If
    End Sub

    ''' <summary>
    ''' Hands the whole document set to the project; progress and cancel flow through the
    ''' ClassifyingDocument event.
    ''' </summary>
    Public Sub ClassifyDocSet(ByRef Proj As CscProject, ByRef DocSet As CscFileDocSet, ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

        If m_bInUse = True Then Throw New Exception(m_oResMgr.GetString("Progress dialog already active."))

        Me.Text = Caption
        Me.lblStateMsg.Text = StateMsg

        m_Project = Proj
        m_FDS = DocSet
        m_bCancel = False
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Value = 0
        m_Action = eAction.ActionClassify
        Me.ShowDialog(pfrmParent)
        If m_ErrNumber Then
            Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
        End If
    End Sub

    ''' <summary>
    ''' Trains the project on the document set for the named view; progress and cancel flow through
    ''' the TrainingDocument event.
    ''' </summary>
    Public Sub TrainDocSet(ByVal Proj As CscProject, ByVal DocSet As CscFileDocSet, ByVal ViewName As String, ByVal Caption As String, ByVal StateMsg As String, ByVal pfrmParent As Form)

        If m_bInUse = True Then Throw New Exception(m_oResMgr.GetString("Progress dialog already active."))

        Me.Text = Caption
        Me.lblStateMsg.Text = StateMsg

        m_Project = Proj
        m_FDS = DocSet
        m_ViewName = ViewName
        m_bCancel = False
        m_Action = eAction.ActionTrain

        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Value = 0

        Me.ShowDialog(pfrmParent)
        If m_ErrNumber Then
            Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
        End If
    End Sub

    ''' <summary>
    ''' Trains extraction for every class of the project from the files in each class's training
    ''' folder.
    ''' </summary>
    Public Sub TrainExtraction(ByRef Proj As CscProject, ByRef Caption As String, ByRef StateMsg As String, ByRef pfrmParent As Form)

        If m_bInUse = True Then Throw New Exception(m_oResMgr.GetString("Progress dialog already active."))

        Me.Text = Caption
        Me.lblStateMsg.Text = StateMsg

        m_Project = Proj
        m_bCancel = False
        m_Action = eAction.ActionTrainExtraction
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Value = 0
        Me.ShowDialog(pfrmParent)
        If m_ErrNumber Then
            Err.Raise(m_ErrNumber, m_ErrSource, m_ErrDescription, m_ErrHelpFile, m_ErrHelpContext)
        End If
    End Sub


    ''' <summary>
    ''' The job is not started here: it waits for the first timer tick, so the form is already shown
    ''' when the blocking work begins.
    ''' </summary>
    Private Sub dlgProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Timer1.Enabled = True
        lblInformation.Visible = False
        lblInformation.Text = ""

    End Sub

    ''' <summary>
    ''' Receives progress from the project during classification and passes the current cancel state
    ''' back through the ByRef bCancel.
    ''' </summary>
    Private Sub m_Project_ClassifyingDocument(ByVal DocCount As Integer, ByVal MaxCount As Integer, ByVal StateMsg As String, ByRef bCancel As Boolean) Handles m_Project.ClassifyingDocument

        ' For these three actions the local loops own the bar and the count, so the event only
        ' pumps messages and returns without passing on the cancel request.
        If m_Action = eAction.ActionClassifyXDocs OrElse m_Action = eAction.ActionClassifySelection OrElse m_Action = eAction.ActionClassifySelectedDocNodes Then
            Application.DoEvents()
            Return
        End If
        ' A zero maximum becomes 1. For example, DocCount 3 and MaxCount 10 set the bar to 3 of 10
        ' and show "3/10".
        If MaxCount = 0 Then
            MaxCount = 1
            Me.ProgressBar1.Value = 0
        End If
        If MaxCount <> Me.ProgressBar1.Maximum Then
            Me.ProgressBar1.Maximum = MaxCount
        End If
        Me.ProgressBar1.Value = DocCount
        If Len(StateMsg) > 0 Then
            Me.lblStateMsg.Text = StateMsg
        End If
        lblCount.Text = CStr(DocCount) & "/" & CStr(MaxCount)
        bCancel = m_bCancel
        Application.DoEvents()
    End Sub

    Private Sub m_Project_ClassifyingDone() Handles m_Project.ClassifyingDone
        Application.DoEvents()
    End Sub

    Private Sub m_Project_ClassifyingStarted() Handles m_Project.ClassifyingStarted
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same progress mapping as for classification, but On Error Resume Next skips any error raised
    ''' by a control update and moves on to the next statement.
    ''' </summary>
    Private Sub m_Project_TrainingDocument(ByVal DocCount As Integer, ByVal MaxCount As Integer, ByVal StateMsg As String, ByRef bCancel As Boolean) Handles m_Project.TrainingDocument

        On Error Resume Next
        If MaxCount = 0 Then
            MaxCount = 1
            Me.ProgressBar1.Value = 0
        End If
        If MaxCount <> Me.ProgressBar1.Maximum Then
            Me.ProgressBar1.Maximum = MaxCount
        End If
        Me.ProgressBar1.Value = DocCount
        If Len(StateMsg) > 0 Then
            Me.lblStateMsg.Text = StateMsg
        End If
        lblCount.Text = CStr(DocCount) & "/" & CStr(MaxCount)
		bCancel = m_bCancel
		Application.DoEvents()
	End Sub

    Private Sub m_Project_TrainingDone() Handles m_Project.TrainingDone
        Application.DoEvents()
    End Sub

    Private Sub m_Project_TrainingStarted() Handles m_Project.TrainingStarted
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Only raises the flag; work stops at the next point that polls m_bCancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		m_bCancel = True
	End Sub


    ''' <summary>
    ''' Copies files matching FileExt from SrcDir to TargetDir depth first, handling subfolders
    ''' before this folder's own files. The optional status bar shows the current source folder in
    ''' panel FldIndex and this folder's copy count in panel DocCountIndex.
    ''' </summary>
    Private Sub CopyFolderRecursive(ByRef SrcDir As String, ByRef TargetDir As String, ByRef FileExt As String, ByRef stBar As StatusBar, ByRef FldIndex As Integer, ByRef DocCountIndex As Integer)
        Dim CopyCountFiles As Integer
        Dim TargetExt As String
        Dim tFile As FileInfo
        Dim tDir As DirectoryInfo

		If stBar Is Nothing = False Then
			stBar.Panels(FldIndex).Text = SrcDir
		End If
		' The target folder is created before recursing, so child target paths always have an
		' existing parent.
		If System.IO.Directory.Exists(TargetDir) = False Then
            System.IO.Directory.CreateDirectory(TargetDir)
        End If
        Dim oDirInfo As New DirectoryInfo(SrcDir)
        For Each tDir In oDirInfo.GetDirectories()
            CopyFolderRecursive(SrcDir & "\" & tDir.Name, TargetDir & "\" & tDir.Name, FileExt, stBar, FldIndex, DocCountIndex)
        Next tDir
        CopyCountFiles = 0
        ' The maximum counts every file in the folder, but only matching files advance the bar.
        ' For example, 5 files of which 3 end in ".TIF" with FileExt "tif" finish at 3/5.
        ProgressBar1.Maximum = oDirInfo.GetFiles.Length
        ProgressBar1.Value = 0
        TargetExt = "." & FileExt
        For Each tFile In oDirInfo.GetFiles()
            ' The extension is compared without regard to case, against FileExt with a dot added.
            If LCase(tFile.Extension) = LCase(TargetExt) Then
                ProgressBar1.Value = ProgressBar1.Value + 1
                lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
                Application.DoEvents()
                ' Cancel ends this folder's copy. Callers still continue their own subfolder
                ' loops, and each of those creates its target folder and then returns at its first
                ' matching file.
                If m_bCancel = True Then Exit Sub
                Galtarix.Locator.modFiles.CopyFileWithoutAttributes((tFile.FullName), (TargetDir & "\" & tFile.Name))
                If stBar Is Nothing = False Then
                    CopyCountFiles = CopyCountFiles + 1
                    stBar.Panels(DocCountIndex).Text = CStr(CopyCountFiles)
                End If
            End If
        Next tFile
    End Sub

    ''' <summary>
    ''' Counts the documents that the ClassifyXDocs walk will visit. A subnode with an "XDoc"
    ''' representation counts once and is not descended, and any other subnode is treated as a
    ''' folder and counted recursively. For example, a root holding 2 documents and a folder with 3
    ''' more gives 5.
    ''' </summary>
    Private Function CountXDocs(ByRef RootNode As CscDocNode) As Integer
        Dim i As Integer
        Dim TotalCount As Integer
        Dim Count As Integer
        Dim DocNode As CscDocNode
        Dim node As CscXDocNode

        TotalCount = 0
        Count = RootNode.Subnodes.Count
        For i = 0 To Count - 1
            DocNode = RootNode.Subnodes.ItemByIndex(i)
            node = DocNode.Representations.ItemByType("XDoc")
            If node Is Nothing = False Then
                TotalCount = TotalCount + 1
            Else
                TotalCount = TotalCount + CountXDocs(DocNode)
            End If
        Next
        CountXDocs = TotalCount
    End Function

    ''' <summary>
    ''' Panels 2 and 1 of the main form's status bar receive the folder name and the copy count.
    ''' </summary>
    Private Sub InternalCopyLearnSet()
        CopyFolderRecursive(m_ViewOptions.ExistingLearnsetPath, _
                            m_ViewOptions.LearnsetPath, _
                            m_ViewOptions.ExistingLearnsetFilemask, _
                            pfrmMain.StatusBar, 2, 1)
    End Sub

    ''' <summary>
    ''' Trains each class in index order; cancel is checked before each class and again inside the
    ''' per-class routine.
    ''' </summary>
    Private Sub InternalTrainExtraction()
        Dim iClasses As Integer = m_Project.ClassCount
        Dim iClassCtr As Integer
        Dim oClass As CscClass
        For iClassCtr = 0 To iClasses - 1
            If m_bCancel Then Exit For
            oClass = m_Project.ClassByIndex(iClassCtr)
            InternalTrainExtractionClass(oClass)
        Next
    End Sub

    ''' <summary>
    ''' Deletes only the .err and .xml files directly in this folder, leaving subfolders alone.
    ''' </summary>
    Private Sub DeleteErrorAndXMLFiles(ByVal oDirInfo As DirectoryInfo)

        Dim oErr As IO.FileInfo
        For Each oErr In oDirInfo.GetFiles("*.err", IO.SearchOption.TopDirectoryOnly)
            oErr.Delete()
        Next

        Dim oXml As IO.FileInfo
        For Each oXml In oDirInfo.GetFiles("*.xml", IO.SearchOption.TopDirectoryOnly)
            oXml.Delete()
        Next

    End Sub

    ''' <summary>
    ''' Collects the .xdc files of the class's training folder and of its immediate subfolders (one
    ''' level only), skipping excluded folders and clearing their .err and .xml files first. It then
    ''' trains them as one batch, and StopBatchTraining runs on every path after StartBatchTraining,
    ''' cancel included.
    ''' </summary>
    Private Sub InternalTrainExtractionClass(ByVal oExtrClass As CscClass)

        Dim iFiles As Integer
        Dim drCurrent As IO.DirectoryInfo
        Dim drCurrentSub As IO.DirectoryInfo
        Dim diDirs As IO.DirectoryInfo()
        Dim alFiles As New List(Of IO.FileInfo)
        Dim fiCurrent As IO.FileInfo
        Dim iCurFileIndex As Integer
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim iMaxTrainingDocsPerClass As Dictionary(Of String, ProjectExtension.modInvoiceTraining.CurrentMax)
        Dim sCurrentClass As String
        Dim sPath As String

        lblInformation.Visible = False
        lblInformation.Text = ""

        drCurrent = New IO.DirectoryInfo(GetExtractionTrainingPath(m_Project, oExtrClass, ""))
        ' A class without a training folder is skipped without any change on disk.
        If drCurrent.Exists = False Then
            Return
        End If
        ' The class root folder is checked against exclusion through the project and class, while
        ' subfolders are checked by full path.
        If ProjectExtension.modInvoiceTraining.IsTrainFolderExcluded(Me.m_Project, oExtrClass, "") = False Then
            DeleteErrorAndXMLFiles(drCurrent)
            alFiles.AddRange(drCurrent.GetFiles("*.xdc"))
        End If

        diDirs = drCurrent.GetDirectories()
        For Each drCurrentSub In diDirs
            If ProjectExtension.modInvoiceTraining.IsTrainFolderExcluded(drCurrentSub.FullName) = False Then
                DeleteErrorAndXMLFiles(drCurrentSub)
                alFiles.AddRange(drCurrentSub.GetFiles("*.xdc"))
            End If
        Next

        iFiles = alFiles.Count
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = iFiles
        ' iCurFileIndex has not been assigned yet and so is 0, and the bar starts at "0 / n".
        Me.ProgressBar1.Value = iCurFileIndex
        lblCount.Text = iCurFileIndex.ToString & " / " & iFiles.ToString
        Application.DoEvents()
        ' A cancel here comes before batch training starts, so there is nothing to stop.
        If m_bCancel Then Exit Sub

        ProjectExtension.modInvoiceTraining.StartBatchTraining(oExtrClass)
        Application.DoEvents()
        If m_bCancel Then
            ProjectExtension.modInvoiceTraining.StopBatchTraining(oExtrClass)
            Exit Sub
        End If

        ' One dictionary for all documents of this class, keyed by class name; TrainBatchDocument
        ' updates the current and maximum counts in it as documents are trained.
        iMaxTrainingDocsPerClass = New Dictionary(Of String, ProjectExtension.modInvoiceTraining.CurrentMax)
        For iCurFileIndex = 0 To iFiles - 1
            fiCurrent = alFiles(iCurFileIndex)

            sPath = fiCurrent.FullName
            oXDoc = New Galtarix.Cascade.XDoc.CscXDocument

            oXDoc.Load(sPath)

            ProjectExtension.modInvoiceTraining.TrainBatchDocument(oXDoc, oExtrClass, iMaxTrainingDocsPerClass)

            For Each sCurrentClass In iMaxTrainingDocsPerClass.Keys

                ' Shows the first class that has reached its maximum while still collecting
                ' documents. The label stays visible for the rest of this class because it is
                ' cleared only when the routine starts.
                If iMaxTrainingDocsPerClass(sCurrentClass).Current >= iMaxTrainingDocsPerClass(sCurrentClass).Max And iMaxTrainingDocsPerClass(sCurrentClass).CollectDocuments Then
                    lblInformation.Visible = True
                    lblInformation.Text = String.Format(m_oResMgr.GetString("MaxTrainingDocsReached"), sCurrentClass)
                    Exit For
                End If
            Next

            ' Page images and the document object are released before the next file is loaded, so
            ' only one training document is held at a time.
            oXDoc.CDoc.UnloadImages()
            oXDoc = Nothing

            Me.ProgressBar1.Value = iCurFileIndex + 1
            lblCount.Text = CStr(iCurFileIndex + 1) & " / " & CStr(iFiles)
            Application.DoEvents()
            If m_bCancel Then Exit For
        Next

        ProjectExtension.modInvoiceTraining.StopBatchTraining(oExtrClass)

    End Sub
    ''' <summary>
    ''' OCRs the selected documents with the chosen recognition profile and reports each document's
    ''' error without stopping the loop. On cancel the list is cut to the documents already handled.
    ''' </summary>
    Private Sub InternalOCRSelection()

        If m_XDocInfos.Count = 0 Then Exit Sub

        Dim oProfile As Galtarix.Memphis.FR.IMpsPageRecogProfile

        Dim totalcount As Integer
        Dim i As Integer
        Dim bOCR As Boolean
		Dim oException As Exception

		' An id of -1 selects the project's default profile; any other id must exist, or nothing
		' is recognized.
		If m_ProfileId = -1 Then

            oProfile = m_Project.RecogProfiles.ItemByID(m_Project.RecogProfiles.DefaultProfileIdPr)

        Else
            oProfile = m_Project.RecogProfiles.ItemByID(m_ProfileId)
            If oProfile Is Nothing Then
                MsgBox("Profile not found for id " & m_ProfileId.ToString)
                Exit Sub
            End If

        End If
        totalcount = m_XDocInfos.Count
        ProgressBar1.Value = 0
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = m_XDocInfos.Count
        Cursor = Cursors.AppStarting
        For i = 0 To m_XDocInfos.Count - 1
            If m_XDocInfos(i).XDocument.Representations.Count > 0 Then
                If m_XDocInfos(i).XDocument.Representations(0).Words.Count > 0 Then
                    bOCR = True
                Else
                    bOCR = False
                End If
            Else
                bOCR = False
            End If
            ' Overwrite mode OCRs every document; otherwise only documents with no words in their
            ' first representation are recognized.
            If (m_Action = eAction.ActionOCRFolderOverwrite) Or (bOCR = False) Then
                Try
                    OCRXdoc(m_XDocInfos(i).XDocument, oProfile, m_Project.RecogProfiles)
                Catch oException
                    Cursor = Cursors.Default
                    dlgErrorMessage.ShowErrorEx(oException, "", "", False)
                    Cursor = Cursors.AppStarting
                End Try
            End If
            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
            lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
            Application.DoEvents()
            If m_bCancel = True Then
                ' Keeps entries 0 to i. For example, with 10 documents and a cancel seen at i = 3,
                ' RemoveRange(4, 6) leaves 4 entries.
                m_XDocInfos.RemoveRange(i + 1, m_XDocInfos.Count - i - 1)
                Exit Sub
            End If
            ' Each document is unloaded after its step, so only one is held loaded at a time.
            m_XDocInfos(i).UnloadDocument()
        Next i
        Cursor = Cursors.Default
    End Sub

	''' <summary>
	''' Classifies each node through the main form and advances the bar once per node.
	''' </summary>
	Private Sub InternalClassifySelectedDocNodes()

		If m_DocNodes.Count = 0 Then Exit Sub

		Dim i As Integer
		Dim oDocNode As CscDocNode

		ProgressBar1.Value = 0
		ProgressBar1.Minimum = 0
		ProgressBar1.Maximum = m_DocNodes.Count
		Cursor = Cursors.AppStarting
		For i = 0 To m_DocNodes.Count - 1
			oDocNode = m_DocNodes(i)
			pfrmMain.ClassifyDocument(oDocNode)
			Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
			lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
			Application.DoEvents()
			If m_bCancel = True Then
				Exit Sub
			End If
		Next i
		Cursor = Cursors.Default
	End Sub

	Private Sub InternalClassifySelection()

		If m_XDocInfos.Count = 0 Then Exit Sub

		Dim i As Integer
		Dim oDocNode As CscDocNode

		ProgressBar1.Value = 0
		ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = m_XDocInfos.Count
        Cursor = Cursors.AppStarting
        For i = 0 To m_XDocInfos.Count - 1
            ' Each info is turned into a project document node before the main form classifies it.
            oDocNode = ConvertXDocInfo2DocNode(m_Project, m_XDocInfos(i))
            pfrmMain.ClassifyDocument(oDocNode)
            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
            lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
            Application.DoEvents()
            If m_bCancel = True Then
                m_XDocInfos.RemoveRange(i + 1, m_XDocInfos.Count - i - 1)
                Exit Sub
            End If
        Next i
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Extracts each selected document through the main form, passing Nothing as the second
    ''' argument.
    ''' </summary>
    Private Sub InternalExtractSelection()

        If m_XDocInfos.Count = 0 Then Exit Sub

        Dim i As Integer
        Dim oDocNode As CscDocNode
        ProgressBar1.Value = 0
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = m_XDocInfos.Count
        Cursor = Cursors.AppStarting
        For i = 0 To m_XDocInfos.Count - 1
            oDocNode = ConvertXDocInfo2DocNode(m_Project, m_XDocInfos(i))
            pfrmMain.ExtractDocument(oDocNode, Nothing)
            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
            lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
            Application.DoEvents()
            If m_bCancel = True Then
                m_XDocInfos.RemoveRange(i + 1, m_XDocInfos.Count - i - 1)
                Exit Sub
            End If
        Next i
        Cursor = Cursors.Default
    End Sub

    Private Sub InternalExtractSelectedDocNodes()

        If m_DocNodes.Count = 0 Then Exit Sub

        Dim i As Integer
        Dim oDocNode As CscDocNode
        ProgressBar1.Value = 0
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = m_DocNodes.Count
        Cursor = Cursors.AppStarting
        For i = 0 To m_DocNodes.Count - 1
            oDocNode = m_DocNodes(i)
            pfrmMain.ExtractDocument(oDocNode, Nothing)
            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
            lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
            Application.DoEvents()
            If m_bCancel = True Then Exit Sub
        Next i
        Cursor = Cursors.Default
    End Sub

	''' <summary>
	''' Visits the tree post-order, children before their parent. Cancel is checked after the
	''' children, so a cancel inside a subtree also skips every ancestor.
	''' </summary>
	Private Sub ExtractAndValidateFolderRecursive(oXFolder As Galtarix.Cascade.XDoc.CscXFolder)

		Dim i As Integer
		Dim oFolderDef As CscFolderDef

		Dim oChildXFolder As Galtarix.Cascade.XDoc.CscXFolder
		For i = 0 To oXFolder.Folders.Count - 1
			oChildXFolder = oXFolder.Folders.ItemByIndex(i)
			ExtractAndValidateFolderRecursive(oChildXFolder)
		Next

		If m_bCancel Then
			Exit Sub
		End If

		' Only folders whose level has a folder definition are counted and extracted; other levels
		' are walked but produce no work.
		oFolderDef = m_Project.FolderByLevel(oXFolder.Level)

		If oFolderDef Is Nothing = False Then
			' The bar advances before extraction, so the count includes the folder now being
			' worked on.
			Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
			lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
			Application.DoEvents()

			pfrmMain.ExtractAndValidateFolder(oFolderDef, oXFolder)

		End If

	End Sub

    Public Sub InternalExtractFolderRecursive()

        ProgressBar1.Value = 0
        ProgressBar1.Minimum = 0
        ' The maximum is GetTotalFolderCount plus one, while the recursion advances once for each
        ' visited folder that has a definition, the root included.
        ProgressBar1.Maximum = m_oXFolder.GetTotalFolderCount + 1
        Cursor = Cursors.AppStarting
		ExtractAndValidateFolderRecursive(m_oXFolder)
		Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs full processing on each selected document after converting it to a document node; on
    ''' cancel the list is cut to the entries already handled.
    ''' </summary>
    Private Sub InternalProcessSelection()

        If m_XDocInfos.Count = 0 Then Exit Sub

        Dim i As Integer
        Dim oDocNode As CscDocNode
        ProgressBar1.Value = 0
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = m_XDocInfos.Count
        Cursor = Cursors.AppStarting
        For i = 0 To m_XDocInfos.Count - 1
            oDocNode = ConvertXDocInfo2DocNode(m_Project, m_XDocInfos(i))
            pfrmMain.ProcessDocument(oDocNode)
            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
            lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
            Application.DoEvents()
            If m_bCancel = True Then
                m_XDocInfos.RemoveRange(i + 1, m_XDocInfos.Count - i - 1)
                Exit Sub
            End If
        Next i
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs full processing on each given node; the list is left intact on cancel.
    ''' </summary>
    Private Sub InternalProcessSelectedDocNodes()

        If m_DocNodes.Count = 0 Then Exit Sub

        Dim i As Integer
        Dim oDocNode As CscDocNode
        ProgressBar1.Value = 0
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = m_DocNodes.Count
        Cursor = Cursors.AppStarting
        For i = 0 To m_DocNodes.Count - 1
            oDocNode = m_DocNodes(i)
            pfrmMain.ProcessDocument(oDocNode)
            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
            lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
            Application.DoEvents()
            If m_bCancel = True Then Exit Sub
        Next i
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Walks the document tree and classifies every XDoc leaf. Only the call at level 0 sizes the
    ''' bar, and deeper calls add to the same bar, so with CountXDocs using the same walk the bar
    ''' ends exactly at its maximum.
    ''' </summary>
    Private Sub InternalClassifyXDocs(ByRef RootNode As CscDocNode, ByRef Level As Integer)

        If RootNode Is Nothing Then Exit Sub

        Dim i As Integer
        Dim DocNode As CscDocNode
        Dim Count As Integer
        Dim TotalCount As Integer
        Dim node As CscXDocNode

        If Level = 0 Then
            ' count of documents to open
            TotalCount = CountXDocs(RootNode)
            ProgressBar1.Value = 0
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = TotalCount
            lblCount.Text = "0/" & CStr(TotalCount)
        End If

        Count = RootNode.Subnodes.Count
        For i = 0 To Count - 1
            DocNode = RootNode.Subnodes.ItemByIndex(i)
            node = DocNode.Representations.ItemByType("XDoc")
            If node Is Nothing = False Then
                pfrmMain.ClassifyDocument(DocNode)
                ' Page images are always released after classification; above 1000 documents the
                ' whole document is also unloaded.
                node.XDoc.CDoc.UnloadImages()
                If Me.ProgressBar1.Maximum > 1000 Then
                    node.UnloadDocument()
                End If
                Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
                lblCount.Text = CStr(ProgressBar1.Value) & "/" & CStr(ProgressBar1.Maximum)
            Else
                InternalClassifyXDocs(DocNode, Level + 1)
            End If
            Application.DoEvents()

            ' Returning here unwinds the recursion, since each parent level checks the same flag
            ' after the nested call returns.
            If m_bCancel = True Then Exit Sub
        Next i

    End Sub

    ''' <summary>
    ''' A one-shot runner: the timer is disabled first and m_bInUse is checked, so messages pumped
    ''' by DoEvents cannot start the job a second time.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim oException As System.Exception
        Timer1.Enabled = False
        If m_bInUse = True Then Exit Sub
        m_bInUse = True
        Application.DoEvents()
        ' Cleared before the work, so only an error from this run is raised again by the entry
        ' method.
        m_ErrNumber = 0
        Try
            Select Case m_Action
                Case eAction.ActionTrain
                    m_Project.TrainDocSet(m_FDS, m_ViewName)

                Case eAction.ActionClassify
                    m_Project.ClassifyDocSet(m_FDS)

                Case eAction.ActionClassifyXDocs
                    InternalClassifyXDocs(m_FDS.RootDoc, 0)

                Case eAction.ActionCopyLearnSet
                    InternalCopyLearnSet()

                Case eAction.ActionTrainExtraction
                    InternalTrainExtraction()

                Case eAction.ActionOCRFolder, eAction.ActionOCRFolderOverwrite
                    InternalOCRSelection()

                Case eAction.ActionClassifySelection
                    InternalClassifySelection()

				Case eAction.ActionClassifySelectedDocNodes
					InternalClassifySelectedDocNodes()

                Case eAction.ActionExtractSelection
                    InternalExtractSelection()

				Case eAction.ActionExtractSelectedDocNodes
					InternalExtractSelectedDocNodes()

				Case eAction.ActionProcessSelection
                    InternalProcessSelection()

                Case eAction.ActionProcessSelectedDocNodes
                    InternalProcessSelectedDocNodes()

                Case eAction.ActionExtractFolderRecursive
                    InternalExtractFolderRecursive()

            End Select

            ' Closing a modal form ends ShowDialog once this handler returns; clearing m_Project
            ' detaches the project event handlers.
            Close()
            m_bInUse = False
            m_Project = Nothing

        Catch oException

            m_Project = Nothing
            Close()
            m_bInUse = False
            ' A failure after the user cancelled is discarded, so the entry method raises nothing;
            ' otherwise Err, filled from the caught exception, is recorded.
            If m_bCancel = False Then
                m_ErrNumber = Err.Number
                m_ErrSource = Err.Source
                m_ErrDescription = Err.Description
                m_ErrHelpFile = Err.HelpFile
                m_ErrHelpContext = Err.HelpContext
            End If


        End Try

    End Sub

End Class
