Imports System.Resources
Imports System.IO
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator.modExtrTrainSet
Imports Galtarix.Shared.modHelp
Imports Galtarix.OEM
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Mailroom.NewSamples.DatabaseConversion
Imports Galtarix.Mailroom.NewSamples.Main
Imports Galtarix.Mailroom.Common
Imports Galtarix.Locator
Imports Galtarix.Shared


Public Class dlgImportSKB

#Region "Members"

    Private m_bModified As Boolean = False
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.ProjectExtension.dlgImportSKB_lng", GetType(dlgImportSKB).Module.Assembly)
    Private m_oProject As CscProject
    Private m_IOEM As IOEM_ProjectBuilder
    Private m_OLRoot As String
    ''' <summary>
    ''' To delete exported specific samples from database
    ''' </summary>
    ''' <remarks></remarks>
    Private m_oNewSamplesDB As Galtarix.Mailroom.NewSamples.NewSamplesDatabase

    Const ONLINELEARNING_TRAINFLD As String = "OnlineLearning_Gen"
    Const SPECIFICSAMPLES_DIR As String = "SpecificSamples"

    Const LOCK_FILENAME_PB As String = "PB.lck"
    Const LOCK_FILENAME_DSKB_WRITE As String = "DSKB-Write.lck"
    Const LOCK_SLEEP As Integer = 1000
    Const LOCK_RETRIES As Integer = 30

    Const nCONTEXTID As Integer = 3100

#End Region

#Region "Public Events"

    Public Event UnloadPDF()

#End Region

#Region "Properties"

    Public ReadOnly Property ProjectModified() As Boolean
        Get
            Return m_bModified
        End Get
    End Property

#End Region

#Region "Main Public Function"

    Public Sub InitForm(ByVal oProject As CscProject, ByVal oIOEM As IOEM_ProjectBuilder, ByVal oNewSamplesDB As Galtarix.Mailroom.NewSamples.NewSamplesDatabase)
        m_oProject = oProject
        m_IOEM = oIOEM
        m_OLRoot = m_oProject.OLPath
        m_oNewSamplesDB = oNewSamplesDB
        FillLabels()
        ' Default training folder name carries the current folder generation, e.g.
        ' OnlineLearning_Gen5.
        tbTrainFld.Text = ONLINELEARNING_TRAINFLD & GetCurrentGeneration(m_OLRoot).ToString
    End Sub

#End Region

#Region "Form Events"

    Private Sub FillLabels()
        lblASLRoot.Text = m_OLRoot
        lblProjGen.Text = m_oResMgr.GetString("ProjectGen") & m_oProject.OLGeneration.ToString
        lblDirGen.Text = m_oResMgr.GetString("DirectoryGen") & GetCurrentGeneration(m_OLRoot).ToString
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        If Not IsValidFolderName(tbTrainFld.Text) Then
            MsgBox(m_oResMgr.GetString("InvalidFolderName"), MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If
        ' Refreshed before importing so the shown generations match what CopyToTrainingDir reads.
        FillLabels()
        pbImport.Value = 0
        Dim nCountFail As Integer
        Dim nCountDocs As Integer
        If CopyToTrainingDir(nCountDocs, nCountFail) Then
            If nCountFail = 0 Then
                MessageBox.Show(String.Format(m_oResMgr.GetString("ImportSucessful"), nCountDocs), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(String.Format(m_oResMgr.GetString("ImportSucessful2"), nCountDocs, nCountFail), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            m_bModified = True
            ' Closes only on success; ProjectModified tells the caller whether to reload the
            ' project.
            Me.Close()
        ElseIf nCountDocs > 0 Then
            m_bModified = True
        End If
        FillLabels()
        pbImport.Value = 0
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        InternalShowHelp()
    End Sub

    Private Sub InternalShowHelp()
        ShowWebHelp(nCONTEXTID, oIApplication.WebHelp_Modulename, GetWebHelpRegistryPath(oIApplication.WebHelp_RegRoot), oIApplication.WebHelp_ValueName, oIApplication.MsgBoxTitle)
    End Sub

#End Region

#Region "Private Functions"

    Private Function CopyToTrainingDir(ByRef CountOk As Integer, ByRef CountFail As Integer) As Boolean
        Dim nSaveGen As Integer = m_oProject.OLGeneration
        Dim nCurrGen As Integer = GetCurrentGeneration(m_OLRoot)
        Dim XDoc As CscXDocument = Nothing
        Dim sDestDir As String = lblASLRoot.Text & System.IO.Path.DirectorySeparatorChar & tbTrainFld.Text
        Dim lck_file1 As IO.FileStream = Nothing
        Dim lck_file2 As IO.FileStream = Nothing
        Dim Result As FileFunctions.eLockingResult = 0

        ' Generation 0 means the online learning folder was never initialized.
        If nCurrGen = 0 Then
            MessageBox.Show(m_oResMgr.GetString("DirectoryNotInitialized"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Not IO.Directory.Exists(m_OLRoot & System.IO.Path.DirectorySeparatorChar & SPECIFICSAMPLES_DIR) Then
            MessageBox.Show(m_oResMgr.GetString("DirectoryNotInitialized"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Only subfolders are listed; loose files in SpecificSamples are not imported.
        Dim SPECIFICSAMPLES_DIR_Content As String() = IO.Directory.GetDirectories(m_OLRoot & System.IO.Path.DirectorySeparatorChar & SPECIFICSAMPLES_DIR)
        'RQ 14381
        'if SpecificSamples folder is empty, no folder to import, we just exit
        If SPECIFICSAMPLES_DIR_Content.Length = 0 Then
            MessageBox.Show(m_oResMgr.GetString("NoXDocsToImport"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Cursor = Cursors.WaitCursor
        ' Takes the PB lock first, then the DSKB write lock; if the second fails the first is
        ' released before asking, so no lock is held while the user decides.
        Do
            'lock folder, and be sure that all other computer not do PB on this folder
            lck_file2 = FileFunctions.GetLockFileWithRetry(m_OLRoot, LOCK_FILENAME_PB, LOCK_SLEEP, LOCK_RETRIES, Nothing, Result)
            If lck_file2 Is Nothing Then
                If MessageBox.Show(m_oResMgr.GetString("DirectoryLocked"), m_IOEM.MsgBoxTitle, MessageBoxButtons.RetryCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                    Cursor = Cursors.Default
                    Return False
                End If
                Continue Do
            End If
            'lock folder, and be sure that all other computer not do DSKB Learn on PB computer
            lck_file1 = FileFunctions.GetLockFileWithRetry(m_OLRoot, LOCK_FILENAME_DSKB_WRITE, LOCK_SLEEP, LOCK_RETRIES, Nothing, Result)
            If lck_file1 IsNot Nothing Then
                ' Both locks are kept for the import, and every exit path below
                ' releases them.
                Exit Do
            End If
            FileFunctions.ReleaseLockFile(lck_file2)
            If MessageBox.Show(m_oResMgr.GetString("DirectoryLocked"), m_IOEM.MsgBoxTitle, MessageBoxButtons.RetryCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                Cursor = Cursors.Default
                Return False
            End If
        Loop

        Try
            'If nSaveGen >= nCurrGen, ask import with loosing existing samples
            'If nSaveGen < nCurrGen, direct import
            If nSaveGen >= nCurrGen Then
                Select Case MessageBox.Show(m_oResMgr.GetString("ProjGenGreaterThanDirGen"), m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    Case Windows.Forms.DialogResult.Yes
                        If Not CopyAndIncrement(sDestDir, nCurrGen, CountOk, CountFail) Then
                            FileFunctions.ReleaseLockFile(lck_file1)
                            Cursor = Cursors.Default
                            Return False
                        End If
                    Case Windows.Forms.DialogResult.No
                        FileFunctions.ReleaseLockFile(lck_file1)
                        Cursor = Cursors.Default
                        Return False
                End Select
            ElseIf nCurrGen = nSaveGen + 1 Then
                If Not CopyAndIncrement(sDestDir, nCurrGen, CountOk, CountFail) Then
                    FileFunctions.ReleaseLockFile(lck_file1)
                    Cursor = Cursors.Default
                    Return False
                End If
            ElseIf nCurrGen > nSaveGen + 1 Then
                If Not CopyAndIncrement(sDestDir, nCurrGen, CountOk, CountFail) Then
                    FileFunctions.ReleaseLockFile(lck_file1)
                    Cursor = Cursors.Default
                    Return False
                End If
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            FileFunctions.ReleaseLockFile(lck_file1)
            MessageBox.Show(ex.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            FileFunctions.ReleaseLockFile(lck_file2)
        End Try

        Cursor = Cursors.Default
        FileFunctions.ReleaseLockFile(lck_file1)
        Return True
    End Function

    Private Function CopyAndIncrement(ByVal sSourceFolder As String, ByVal nDirGen As Integer, ByRef CountOk As Integer, ByRef CountFail As Integer) As Boolean
        ' Disabled during the move to block reentry; re-enabled before the exception is rethrown.
        Enabled = False
        Dim bResult As Boolean
        Try
            bResult = MoveDirToExtraction(sSourceFolder, CountOk, CountFail)
        Catch ex As Exception
            Enabled = True
            Throw
        End Try
        Enabled = True
        ' Stored even when the move was cancelled or moved nothing, e.g. project generation 4,
        ' folder generation 5 leaves the project at 5.
        m_oProject.OLGeneration = nDirGen
        m_bModified = True

        ' The folder generation is advanced only when at least one sample was imported or skipped,
        ' e.g. from 5 to 6.
        If bResult And (CountOk + CountFail) > 0 Then
            'Increment Autoonlinelearning
            IncrementAutoOnlineLearningFolder(m_OLRoot, nDirGen + 1)
        End If

        Return bResult
    End Function

    Private Function MoveDirToExtraction(ByVal sSourceDir As String, ByRef CountOk As Integer, ByRef CountFail As Integer) As Boolean
        Dim iDirLoop As Integer
        Dim CountDocs As Integer = 0
        Dim queueClasses As New Queue(Of String)
        Dim oXDoc As CscXDocument = Nothing
        Dim sLastClass As String
        Dim File As System.IO.FileInfo
        Dim nIndex As Integer
        Dim sSourceFiles As String()
        Dim sClasses As String()
        Dim sClassesTarget As String()

        CountDocs = 0
        CountOk = 0
        CountFail = 0
        sSourceFiles = Nothing
        Dim specificSamplesFolder As String = m_OLRoot & System.IO.Path.DirectorySeparatorChar & SPECIFICSAMPLES_DIR
        'Retreive One folder per Class
        sClasses = System.IO.Directory.GetDirectories(specificSamplesFolder)
        ' All xdc files are counted first so the progress bar maximum covers every class folder.
        For iDirLoop = 0 To sClasses.Length - 1
            CountDocs = CountDocs + System.IO.Directory.GetFiles(sClasses(iDirLoop), "*.xdc").Length
        Next iDirLoop

        'Initialize the Progress Bar
        pbImport.Maximum = CountDocs
        pbImport.Value = 0

        For iDirLoop = 0 To sClasses.Length - 1
            'Get All xdc files from the folder
            sSourceFiles = System.IO.Directory.GetFiles(sClasses(iDirLoop), "*.xdc")
            For nIndex = 0 To sSourceFiles.Length - 1
                oXDoc = New CscXDocumentClass
                oXDoc.Load(sSourceFiles(nIndex))
                'specific samples folder name is taken as the supposed class (a convention)
                sLastClass = System.IO.Path.GetFileName(sClasses(iDirLoop))
                'RQ 9158
                'If the class is deleted after exporting the specific samples, the specific sample generates an exception
                'So,In the case of missing class, asks the user for skipping specific sample import for this class or cancel import.
                'check if same class was previously not detected in the project
                'then don't ask twice (or more) to skip import for that class !
                If queueClasses.Contains(sLastClass) Then
                    'previously not detected class
                    CountFail += 1
                Else
                    'check if the Class is already existing in the project. Class is identified by its name
                    sClassesTarget = Nothing
                    sClassesTarget = GetClassList(m_oProject, sLastClass)
                    'if the class was not found, class name as 2-length array (Invoice and Credit Note for example) 
                    If Not sClassesTarget Is Nothing AndAlso sClassesTarget.Length > 1 Then
                        MessageBox.Show(m_oResMgr.GetString("SpecificSampleDiscarded"), m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        'increment failure count
                        CountFail += 1
                        Continue For
                    End If
                    'the class could be resolved
                    Dim oTargetClass As CscClass = m_oProject.get_ClassByName(sLastClass)
                    If Not oTargetClass Is Nothing Then
                        MoveToTrainingSet(oXDoc, oTargetClass, m_oProject)
                        CountOk += 1
                    Else
                        'ask if the user wants to skip import of the document or cancel import for whole process
                        If MessageBox.Show(String.Format(m_oResMgr.GetString("CouldNotFindClass"), sLastClass), m_IOEM.MsgBoxTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                            queueClasses.Enqueue(sLastClass)
                            CountFail += 1
                        Else
                            'user confirms to stop whole import process
                            Return False
                        End If
                    End If
                End If

                ''RQ 14262
                'build path of the specific sample to delete
                Dim sDelimitedDocLongPath As String = SPECIFICSAMPLES_DIR & System.IO.Path.DirectorySeparatorChar & sLastClass & System.IO.Path.DirectorySeparatorChar & System.IO.Path.GetFileName(sSourceFiles(nIndex))
                'delete
                m_oNewSamplesDB.DeleteSpecificSample(sDelimitedDocLongPath)

                'RQ 16002 - please before remove any file, read-only attribute need to be removed
                'so that we are able to try to put these file in the archive folder

                Dim iSrc As Integer
                Dim tmpFile As System.IO.FileInfo
                If oXDoc.CDoc.ReadOnly Then
                    ' Raised once per read-only document so a subscriber can release its source
                    ' files before they are deleted.
                    RaiseEvent UnloadPDF()
                End If
                For iSrc = 0 To oXDoc.CDoc.SourceFiles.Count - 1
                    File = New System.IO.FileInfo(oXDoc.CDoc.SourceFiles.Item(iSrc).FileName)
                    If oXDoc.CDoc.ReadOnly Then
                        'RQ 15339 read-only management
                        tmpFile = New System.IO.FileInfo(oXDoc.CDoc.SourceFiles.Item(iSrc).FileName)
                        If tmpFile.IsReadOnly Then
                            tmpFile.IsReadOnly = False
                        End If
                        tmpFile = Nothing
                    End If
                    System.IO.File.Delete(oXDoc.CDoc.SourceFiles.Item(iSrc).FileName)
                Next
                oXDoc = Nothing
                System.IO.File.Delete(sSourceFiles(nIndex))
                pbImport.Value += 1
                ' Keeps the progress bar repainting; the form is disabled during the move so
                ' clicks are not processed.
                Application.DoEvents()
            Next
            Try
                ' Non-recursive, so a class folder still holding discarded samples fails here and
                ' stays; the error is ignored.
                System.IO.Directory.Delete(sClasses(iDirLoop))
            Catch ex As Exception
                'do nothing : all xdc files has been moved or skipped by the user
                'the directory can be deleted for affecting next generation
            End Try
        Next

        Return True
    End Function

    Private Function MoveToTrainingSet(ByVal XDoc As CscXDocument, ByVal oTargetClass As CscClass, ByVal oProject As CscProject) As String
        Dim sDestTrainFld As String
        Dim sDestTrainDirectory As String

        'get the destination directory for the class
        sDestTrainFld = tbTrainFld.Text
        sDestTrainDirectory = GetDestTrainDir(oProject, oTargetClass, sDestTrainFld)

        ' Create target directory if it doesn't exist
        If Not Directory.Exists(sDestTrainDirectory) Then
            modFiles.CreatePathRecursive(sDestTrainDirectory)
        End If

        Return CopyXDocToFolder(XDoc, sDestTrainDirectory)
    End Function

    Private Function GetDestTrainDir(ByVal oProject As CscProject, ByVal oTargetClass As CscClass, ByVal sDestDirName As String) As String
        Dim sPrjPath As String
        Dim sPath As String
        Dim oFile As FileInfo

        'split the project file name
        oFile = New FileInfo(oProject.FileName)

        'get the project directory
        sPrjPath = oFile.DirectoryName

        'built the class training directory
        sPath = sPrjPath & "\Training\" & Galtarix.Locator.modExtrTrainSet.GetValidFolderName(oTargetClass.Name)

        'add the Training Set folder to the path
        Return sPath & System.IO.Path.DirectorySeparatorChar & sDestDirName
    End Function

    Public Function CopyXDocToFolder(ByVal XDoc As CscXDocument, ByVal TargetPath As String) As String
        'copy all documents and bundle into target directory
        Dim iIndex As Integer
        Dim sFileName As String
        Dim sFileExt As String
        Dim sBaseFilename As String
        Dim sTargetFilename As String
        Dim sTargetBundleName As String
        Dim oFileInfo As FileInfo
        Dim sSourceFiles As String()
        Dim sSourceXDoc As String
        Dim sFinalTargetFileName As String

        sSourceXDoc = XDoc.FileName

        'Get a unique XDOC File Name in the destination directory
        sFinalTargetFileName = GetUniqueFilename(TargetPath, New FileInfo(XDoc.FileName).Name)

        'Get the Bundlename
        oFileInfo = New FileInfo(sFinalTargetFileName)
        ' Strips only the last extension, e.g. "a.b.xdc" gives "a.b".
        sBaseFilename = oFileInfo.Name.Substring(0, oFileInfo.Name.Length - oFileInfo.Extension.Length)
        ' Holds only the file name of each source image so the original paths can be rebuilt after
        ' the xdoc has been saved at the target.
        ReDim sSourceFiles(XDoc.CDoc.SourceFiles.Count)

        '********************************************************************
        '*Fix for Existing XDOC, if GUID already exist, the imported XDOC may not win
        For iIndex = 0 To XDoc.CDoc.SourceFiles.Count - 1
            'Copy all document Images into the final destination
            sFileName = XDoc.CDoc.SourceFiles.Item(iIndex).FileName
            sSourceFiles(iIndex) = sFileName.Substring(sFileName.LastIndexOf(System.IO.Path.DirectorySeparatorChar) + 1)
            ' With no dot in the name, LastIndexOf gives -1 and the whole file name becomes the
            ' extension.
            sFileExt = sFileName.Substring(sFileName.LastIndexOf(".") + 1)
            If iIndex = 0 Then
                ' The first image takes the xdoc's base name and later ones get a _P suffix, e.g.
                ' target Doc.xdc with three tif pages gives Doc.tif, Doc_P1.tif, Doc_P2.tif.
                sTargetFilename = sBaseFilename & "." & sFileExt
            Else
                sTargetFilename = sBaseFilename & "_P" & iIndex.ToString & "." & sFileExt
            End If
            sTargetBundleName = TargetPath & System.IO.Path.DirectorySeparatorChar & sTargetFilename
            ' Overwrite is off, so an existing file with the target name throws, and the exception
            ' ends the whole import through the Catch in CopyToTrainingDir.
            File.Copy(sFileName, sTargetBundleName, False)
            'Adapt the XDOC to the new path
            XDoc.CDoc.SourceFiles.Item(iIndex).FileName = sTargetBundleName
        Next
        XDoc.FileName = sFinalTargetFileName
        XDoc.Save()

        ' The in-memory xdoc is pointed back at its source paths because MoveDirToExtraction
        ' deletes the files named in SourceFiles after this call; without the restore it would
        ' delete the copies just made.
        XDoc.FileName = sSourceXDoc
        For iIndex = 0 To XDoc.CDoc.SourceFiles.Count - 1
            ' Originals are rebuilt as siblings of the source xdoc file, so source images are
            ' expected to sit in the xdoc's folder.
            XDoc.CDoc.SourceFiles.Item(iIndex).FileName = System.IO.Path.GetDirectoryName(sSourceXDoc) & System.IO.Path.DirectorySeparatorChar & sSourceFiles(iIndex)
        Next
        '********************************************************************

        Return sFinalTargetFileName
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel keeps the flag, so changes made by an earlier attempt are still reported.
    End Sub

    Private Function IsValidFolderName(ByVal FolderName As String) As Boolean
        ' Only forbidden characters are checked; an empty name passes and puts samples directly in
        ' the class training folder.
        Dim ForbiddenCharacters() As Char = "\/:*?""<>|".ToCharArray()
        If FolderName.IndexOfAny(ForbiddenCharacters) = -1 Then Return True Else Return False
    End Function

    Private Function CheckForNetworkDriveProblem(ByVal Filename As String) As Boolean
        ' UNC paths never count as network drives here; only mapped drives do.
        If Filename.StartsWith("\\") Then Return False

        Dim drive As System.IO.DriveInfo
        Try
            drive = New IO.DriveInfo(Filename)
        Catch ex As Exception
            Return False
        End Try

        Return drive.DriveType = IO.DriveType.Network
    End Function

    Private Sub dlgImportSKB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

#End Region

End Class
