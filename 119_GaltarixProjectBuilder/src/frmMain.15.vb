' Manages the open project's classifier views, feeds dropped files into their learnsets, and
' trains them. DropFilesToLearnset reads the file list and target class left in
' m_AddToTrainSetFilenames and m_DropClassId. It gets or creates the layout and content
' classifiers through GetImageClassifier and GetTextClassifier, which register new views through
' InternalAddView, and then sorts each file into image or text learnset input. Every view-adding
' method here adds the same view to both m_ViewOptions and m_Project.Views, and the training
' routines pair the two collections by position. TrainProject runs classification and then
' extraction training, while TrainClassification runs only classification; both save the project
' afterwards.
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Image.PDFDocument
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.Project
Imports Galtarix.Shared
Imports IDisable = Galtarix.ProjectBuilder.IDisable
Imports Galtarix.ProjectExtension
Imports Galtarix.Validation
Imports System.ServiceProcess
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.TransConf.Repository.Interface
Imports Galtarix.Cascade.Stat
Imports System.IO
Imports Galtarix.ProjectBuilder.FrmMainResources.frmMain_lng
Imports Galtarix.Locator

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow, Galtarix.ProjectExtension.IApplication, IDisable


    '     PURPOSE:  Use this routine to retrieve an existing ImageClassifier view
    '               from the project. If no image classifier exists, a new one
    '               will be setup.
    '    RETURNS:  Image classifier options

    Private Function GetImageClassifier(ByVal CreateOnDemand As Boolean, _
                               Optional ByVal bShowDialog As Boolean = True) As clsViewOptions
        ' Returns the first view option whose ClassifierType is "TiffClassifier", so any later one
        ' of that type is never returned. If none exists and CreateOnDemand is True, a new
        ' copy-managed learnset view is built and registered. Declining the prompt, or passing
        ' CreateOnDemand False, yields Nothing.
        Dim i As Integer
        Dim ViewOptions As Collection
        Dim vViewOption As clsViewOptions

        ' m_ViewOptions is a 1-based VB Collection, so the loop runs from 1 to Count; an empty
        ' collection skips straight to the create branch.
        ViewOptions = m_ViewOptions
        For i = 1 To ViewOptions.Count
            vViewOption = ViewOptions.Item(i)
            If vViewOption.ClassifierType = "TiffClassifier" Then
                GetImageClassifier = vViewOption
                Exit Function
            End If
        Next i

        If CreateOnDemand Then
            ' OrElse short-circuits, so with bShowDialog False the Yes/No prompt is never shown
            ' and the view is created directly.
            If Not bShowDialog OrElse MessageBox.Show(MESSAGE_AddImgCls, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                vViewOption = New clsViewOptions

                vViewOption.bSupportInstructions = False
                vViewOption.bSupportLearnset = True
                vViewOption.bUseExistingLearnset = False
                vViewOption.ClassifierDocType = "Tiff"
                vViewOption.ExistingLearnsetFilemask = "tif"
                vViewOption.ClassifierType = "TiffClassifier"
                ' Copy management matters downstream: DropFilesToLearnset refuses to add files to
                ' a view whose LearnsetManagement is anything other than eLSMCopy.
                vViewOption.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy
                ' NAME_LayoutCls is only a first try: InternalAddView keeps it on its first pass
                ' but renames to NAME_View plus a counter if that name or its learnset directory
                ' is already taken.
                vViewOption.ViewName = NAME_LayoutCls
                vViewOption.ProjectLearnPath = m_ProjOptions.ProjLearnsetPath

                ' DisplayDialog False means no add-view dialog, and because a view option is
                ' supplied, no exception either; the Boolean result is not checked, and the same
                ' object is returned carrying whatever name and learnset InternalAddView gave it.
                InternalAddView(Me, vViewOption, False)
                GetImageClassifier = vViewOption
            Else
                GetImageClassifier = Nothing
            End If
        Else
            GetImageClassifier = Nothing
        End If


    End Function


    ''' <summary>
    ''' Same lookup-or-create pattern as GetImageClassifier, but for the first "AFTextClassifier"
    ''' view with doc type "Asci" and mask "txt"; there is no parameter to skip the Yes/No prompt
    ''' here.
    ''' </summary>
    Private Function GetTextClassifier(ByVal CreateOnDemand As Boolean) As clsViewOptions
        Dim i As Integer
        Dim ViewOptions As Collection
        Dim vViewOption As clsViewOptions

        ViewOptions = m_ViewOptions
        For i = 1 To ViewOptions.Count
            vViewOption = ViewOptions.Item(i)
            If vViewOption.ClassifierType = "AFTextClassifier" Then
                GetTextClassifier = vViewOption
                Exit Function
            End If
        Next i
        If CreateOnDemand Then
            If MessageBox.Show(MESSAGE_AddTextCls, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                vViewOption = New clsViewOptions

                vViewOption.bSupportInstructions = False
                vViewOption.bSupportLearnset = True
                vViewOption.bUseExistingLearnset = False
                vViewOption.ClassifierDocType = "Asci"
                vViewOption.ExistingLearnsetFilemask = "txt"
                vViewOption.ClassifierType = "AFTextClassifier"
                vViewOption.LearnsetManagement = clsViewOptions.eLSManagement.eLSMCopy
                vViewOption.ViewName = NAME_ContentCls

                vViewOption.ProjectLearnPath = m_ProjOptions.ProjLearnsetPath

                InternalAddView(Me, vViewOption, False)
                GetTextClassifier = vViewOption
                Exit Function
            Else
                GetTextClassifier = Nothing
            End If
        Else
            GetTextClassifier = Nothing
        End If

    End Function

    ''' <summary>
    ''' Adds the files in m_AddToTrainSetFilenames to the learnset of class m_DropClassId, using the
    ''' layout classifier, the content classifier or both according to DropMode. Images and .txt
    ''' files are gathered into collections and added in one batch per classifier at the end, but
    ''' text read from .xdc files is added immediately, one call per file. Intermediate image files
    ''' created along the way go into TempImagesToDelete and are removed last.
    ''' </summary>
    Private Sub DropFilesToLearnset(ByVal DropMode As FileDropMode)

        Dim i As Integer
        Dim Learnset As CscFileDocSet
        Dim ViewOptions As Collection
        Dim sPageText As String
        Dim sLearnsetPath As String
        Dim sExistingLearnsetFilemask As String
        Dim sImageLearnsetPath As String
        Dim sTextLearnsetPath As String
        Dim ImageLearnset As New Collection
        Dim TextLearnset As New Collection
        Dim sImageLearnsetFilemask As String
        Dim sTextLearnsetFilemask As String
        Dim sImageDocType As String
        Dim sTextDocType As String
        Dim iFileToLearnsetMatch As Integer
        Dim bOCRWarning As Boolean
        Dim vImageViewOption As clsViewOptions = Nothing
        Dim vTextViewOption As clsViewOptions = Nothing
        Dim iOldViewCount As Integer
        Dim TempImagesToDelete As New Collection
        Dim sNewFilename As String

        ' Checked before any classifier is created, so a write-protected project gains no views
        ' and is not marked modified.
        If m_Project.ReadOnly Then
            MsgBox(WARNING_WriteProtected, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        ' Remembered so the file lists and result matrix are refreshed at the end only when a
        ' classifier view was created during this drop.
        iOldViewCount = m_ViewOptions.Count
        ' The loop below runs to UBound - 1, so the array's last slot is never read; indices 0..3
        ' give UBound 3 and files 0, 1 and 2. After the ReDim(0) reset at the end UBound is 0 and
        ' a repeated call processes nothing.
        iFileToLearnsetMatch = UBound(m_AddToTrainSetFilenames)

        If (DropMode = FileDropMode.FileDropModeImageOnly) Or (DropMode = FileDropMode.FileDropModeBoth) Then
            ' In Both mode the image classifier is resolved first; declining it exits before the
            ' text classifier is asked for. Any early exit leaves m_DropClassId and the filename
            ' array untouched, since they are reset only at the end.
            vImageViewOption = GetImageClassifier(True, True)

            If vImageViewOption Is Nothing Then Exit Sub

            sImageLearnsetPath = vImageViewOption.LearnsetPath
            sImageLearnsetFilemask = vImageViewOption.ExistingLearnsetFilemask
            sImageDocType = vImageViewOption.ClassifierDocType
            Learnset = vImageViewOption.Learnset

            ' Files can only be added to a learnset the project holds as a copy; a view
            ' referencing an external learnset is rejected with a warning.
            If vImageViewOption.LearnsetManagement <> clsViewOptions.eLSManagement.eLSMCopy Then
                MessageBox.Show(WARNING_CannotAddIfLearnsetIsReferenced, m_IOEM.MsgBoxTitle)
                Exit Sub
            End If
            ProjectModified()
        End If

        If (DropMode = FileDropMode.FileDropModeTextOnly) Or (DropMode = FileDropMode.FileDropModeBoth) Then
            vTextViewOption = GetTextClassifier(True)

            ' In Both mode declining here exits even though the image classifier may already have
            ' been created and the project marked modified.
            If vTextViewOption Is Nothing Then Exit Sub
            sTextLearnsetPath = vTextViewOption.LearnsetPath
            sTextLearnsetFilemask = vTextViewOption.ExistingLearnsetFilemask
            sTextDocType = vTextViewOption.ClassifierDocType
            Learnset = vTextViewOption.Learnset

            If vTextViewOption.LearnsetManagement <> clsViewOptions.eLSManagement.eLSMCopy Then
                MessageBox.Show(WARNING_CannotAddIfLearnsetIsReferenced, m_IOEM.MsgBoxTitle)
                Exit Sub
            End If
            ProjectModified()
        End If

        ' The wait cursor is restored only at the very end of the sub.
        Cursor = Cursors.WaitCursor

        For i = 0 To iFileToLearnsetMatch - 1
            ' Here this variable holds the full path of the current dropped file, not a mask.
            sExistingLearnsetFilemask = m_AddToTrainSetFilenames(i)

            DisplayFilename(sExistingLearnsetFilemask)
            DisplayStatusMessage(TOOLTIP_AddFilesToTrainingset)

            'if a file in the list is a xdc and we drop imageLearnset files the imageFiles are
            'stored in the image learnset if the file was dropped in the text learnset only
            'the text is stored in the learnset.
            Select Case LCase(New System.IO.FileInfo(sExistingLearnsetFilemask).Extension)
                ' The extension is lowercased, so ".XDC" matches too; only .xdc, .tif, .pdf and
                ' .txt are handled and any other file is skipped without a message.
                Case ".xdc"
                    ' A missing .xdc is reported with one message box for that file, and
                    ' processing continues with the next file.
                    If File.Exists(sExistingLearnsetFilemask) Then
                        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument = New Galtarix.Cascade.XDoc.CscXDocument

                        oXDoc.Load(sExistingLearnsetFilemask)
                        If (DropMode = FileDropMode.FileDropModeImageOnly) _
                                Or (DropMode = FileDropMode.FileDropModeBoth) Then
                            ' Only page index 0 of the xdc is used, both for the image and for the
                            ' text. A rotation value other than 0 or 4 sends the page down the
                            ' export path instead of reusing its source file.
                            If oXDoc.CDoc.Pages.ItemByIndex(0).Rotation <> 0 AndAlso oXDoc.CDoc.Pages.ItemByIndex(0).Rotation <> 4 Then
                                'Important: When the image is rotated it get copied in the project learnset. In this case we need 
                                'to delete the image
                                Dim oImage As CscImage
                                oImage = oXDoc.CDoc.Pages.ItemByIndex(0).GetImage()
                                ' A binary page image needs no conversion, so only a temp name
                                ' derived from the page's source file name is made; otherwise
                                ' ConvertColor2Bitonal supplies the name. Either way the page
                                ' image is then saved to that name in its own format and queued
                                ' for deletion.
                                If (oImage.IsBinary()) Then
                                    sNewFilename = Galtarix.Locator.modFiles.CreateTempFilename(oXDoc.CDoc.Pages.ItemByIndex(0).SourceFileName)
                                Else
                                    sNewFilename = ConvertColor2Bitonal(oImage, oXDoc.CDoc.Pages.ItemByIndex(0).SourceFileName)
                                End If
                                oImage.Save(sNewFilename, oImage.FileFormat)
                                ImageLearnset.Add(sNewFilename)
                                TempImagesToDelete.Add(sNewFilename)
                            Else    'no rotation
                                ' The page's source file is found through IndexOfSourceFile. A PDF
                                ' source has no image file to reuse, so page 0 is taken as an
                                ' image, converted into a temp file and queued for deletion.
                                If oXDoc.CDoc.SourceFiles.ItemByIndex(oXDoc.CDoc.Pages.ItemByIndex(0).IndexOfSourceFile).FileType = "PDF" Then
                                    Dim oImage As CscImage
                                    oImage = oXDoc.CDoc.Pages.ItemByIndex(0).GetImage()
                                    sNewFilename = ConvertColor2Bitonal(oImage, oXDoc.CDoc.Pages.ItemByIndex(0).SourceFileName)
                                    TempImagesToDelete.Add(sNewFilename)
                                Else
                                    ' For other sources the file-based overload is used. The code
                                    ' treats an empty result as meaning no converted copy: the
                                    ' original source file then goes into the learnset and nothing
                                    ' is queued for deletion.
                                    sNewFilename = ConvertColor2Bitonal(oXDoc.CDoc.Pages.ItemByIndex(0).SourceFileName)
                                    If sNewFilename = String.Empty Then
                                        sNewFilename = oXDoc.CDoc.Pages.ItemByIndex(0).SourceFileName
                                    Else
                                        TempImagesToDelete.Add(sNewFilename)
                                    End If
                                End If
                                ImageLearnset.Add(sNewFilename)
                            End If

                        End If

                        If DropMode = FileDropMode.FileDropModeBoth Or _
                            DropMode = FileDropMode.FileDropModeTextOnly Then
                            ' Text exists only if the xdc has at least one representation, in
                            ' which case page 0's text is written to the text learnset at once
                            ' under m_DropClassId. Without one, WARNING_NoOCR is shown at most
                            ' once per drop, because bOCRWarning suppresses repeats across all
                            ' remaining files.
                            If oXDoc.Representations.Count > 0 Then
                                sPageText = oXDoc.Pages.ItemByIndex(0).Text
                                AddText2Trainset(m_Project, _
                                                 vTextViewOption.LearnsetPath, _
                                                 sPageText, _
                                                 m_DropClassId, _
                                                 vTextViewOption.ExistingLearnsetFilemask, _
                                                 vTextViewOption.Learnset.RootDoc)

                            Else
                                If Not bOCRWarning Then
                                    MessageBox.Show( _
                                            WARNING_NoOCR, _
                                            m_IOEM.MsgBoxTitle)
                                    bOCRWarning = True
                                End If
                            End If

                        End If
                    Else
                        MsgBox(String.Format(WARNING_FileDoesntExist, sExistingLearnsetFilemask), MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
                    End If

                Case ".tif"
                    If (DropMode = FileDropMode.FileDropModeImageOnly) _
                            Or (DropMode = FileDropMode.FileDropModeBoth) Then

                        Dim sTempFilename As String
                        ' Same empty-result convention as for xdc sources: empty means the .tif is
                        ' added as dropped; otherwise the converted temp file is added and queued
                        ' for deletion.
                        sTempFilename = ConvertColor2Bitonal(sExistingLearnsetFilemask)
                        If sTempFilename = String.Empty Then
                            ImageLearnset.Add(sExistingLearnsetFilemask)
                        Else
                            ImageLearnset.Add(sTempFilename)
                            TempImagesToDelete.Add(sTempFilename)
                        End If
                    End If
                    'check for text
                    If ((DropMode = FileDropMode.FileDropModeTextOnly) Or (DropMode = FileDropMode.FileDropModeBoth)) _
                            And Not bOCRWarning Then
                        MessageBox.Show( _
                                WARNING_NoOCR, _
                                m_IOEM.MsgBoxTitle)
                        bOCRWarning = True
                    End If

                Case ".pdf"
                    If (DropMode = FileDropMode.FileDropModeImageOnly) _
                            Or (DropMode = FileDropMode.FileDropModeBoth) Then

                        Dim oImage As CscImage
                        Dim oPDFDocument As CscPDFDocument

                        oPDFDocument = New CscPDFDocument

                        ' Only page index 0 of the PDF is taken, via GetImage(0, 300, 300); the
                        ' converted result is always treated as a temp file.
                        oPDFDocument.Load(sExistingLearnsetFilemask)
                        oImage = oPDFDocument.GetImage(0, 300, 300)

                        sNewFilename = ConvertColor2Bitonal(oImage, sExistingLearnsetFilemask)
                        ImageLearnset.Add(sNewFilename)
                        TempImagesToDelete.Add(sNewFilename)

                        ' The COM objects are released and the PDF unloaded for each file, so
                        ' native resources are freed per file rather than waiting for garbage
                        ' collection over a large drop.
                        Marshal.ReleaseComObject(oImage)
                        'Bug: 14169 memory optimization: force clean up
                        oImage = Nothing
                        oPDFDocument.Unload()
                        Marshal.ReleaseComObject(oPDFDocument)
                    End If

                    If ((DropMode = FileDropMode.FileDropModeTextOnly) Or (DropMode = FileDropMode.FileDropModeBoth)) _
                            And Not bOCRWarning Then
                        MessageBox.Show( _
                                WARNING_NoOCR, _
                                m_IOEM.MsgBoxTitle)
                        bOCRWarning = True
                    End If
                Case ".txt"
                    ' Text files are added as dropped and never deleted; in image-only mode they
                    ' are ignored.
                    If (DropMode = FileDropMode.FileDropModeBoth) Or _
                           (DropMode = FileDropMode.FileDropModeTextOnly) Then
                        TextLearnset.Add(sExistingLearnsetFilemask)
                    End If
            End Select
        Next

        DisplayStatusMessage(TOOLTIP_CopyFiles)
        ' AndAlso calls AddFilelist2Trainset only for a non-empty list. In text-only mode
        ' ImageLearnset stays empty, so vImageViewOption, which is Nothing there, is never
        ' dereferenced. The empty Then body means the returned Boolean has no effect.
        If ImageLearnset.Count > 0 _
            AndAlso AddFilelist2Trainset(m_Project, _
                                        vImageViewOption.LearnsetPath, _
                                        ImageLearnset, _
                                        m_DropClassId, _
                                        sImageLearnsetFilemask, _
                                        vImageViewOption.ClassifierDocType, _
                                         vImageViewOption.Learnset.RootDoc) Then

        End If
        If TextLearnset.Count > 0 _
            AndAlso AddFilelist2Trainset(m_Project, _
                                          vTextViewOption.LearnsetPath, _
                                          TextLearnset, _
                                          m_DropClassId, _
                                          vTextViewOption.ExistingLearnsetFilemask, _
                                          vTextViewOption.ClassifierDocType, _
                                          vTextViewOption.Learnset.RootDoc) Then

        End If
        ' All views are saved once, after both batches and the per-file text additions.
        SaveAllViews()

        DisplayStatusMessage(STATUS_Ready)

        DisplayFilename("")

        ' The learnset document list is redrawn only when the drop target class is the one
        ' currently selected.
        If Not m_SelectedClass Is Nothing AndAlso m_SelectedClass.ClassID = m_DropClassId Then
            CtlFileLists.DisplayLearnsetDocs(m_DropClassId, 0)
        End If

        'Bug: 5694 Process Messages if we added a TextViewOption 
        If iOldViewCount < m_ViewOptions.Count Then
            ' Count grows only if GetImageClassifier or GetTextClassifier created a view during
            ' this drop.
            CtlFileLists.UpdateViews(m_ViewOptions)
            CtlResultMatrix.UpdateViews(m_Project, m_ViewOptions)
        End If

        'Bug: 11202 update the Itemcount information of the selected class
        Dim iIndex As Integer
        ' The class tree entry is updated only in mailroom mode and for a real class id above 0;
        ' it is found by exact name match from index 0, and -1 means not found.
        If m_DropClassId > 0 AndAlso m_ApplicationMode = ApplicationMode.AppModeMailroom Then
            iIndex = ClassTree.FindStringExact(0, 0, m_Project.ClassByID(m_DropClassId).Name)
            If iIndex <> -1 Then
                InsertClassInformation(ClassTree, m_Project.ClassByID(m_DropClassId), iIndex)
            End If
        End If

        ' The drop state is reset for the next drop; ReDim(0) leaves one slot, which the UBound -
        ' 1 loop above never reads.
        m_DropClassId = 0
        ReDim m_AddToTrainSetFilenames(0)

        Dim j As Integer

        ' Temp images are deleted only after the learnset additions and SaveAllViews have used
        ' them; the user's original dropped files are never in this list.
        For j = 1 To TempImagesToDelete.Count
            File.Delete(TempImagesToDelete.Item(j))
        Next j

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Caches the project view of the first view option flagged bSupportInstructions, looked up by
    ''' ViewName, in m_oInstructionClassifier. If none exists, the field stays Nothing and the
    ''' instruction control is cleared; when one is found, the control is left as it is.
    ''' </summary>
    Private Sub RefreshInstructionClassifier()
        Dim i As Integer
        Dim vViewOption As clsViewOptions

        m_oInstructionClassifier = Nothing
        For i = 1 To m_ViewOptions.Count
            vViewOption = m_ViewOptions.Item(i)

            If vViewOption.bSupportInstructions Then
                m_oInstructionClassifier = m_Project.Views.Item(vViewOption.ViewName)
                Exit Sub
            End If
        Next

        CtlInstructions.Clear()
    End Sub


    ''' <summary>
    ''' Returns True only when the user agrees and the view is created. Unlike InternalAddView, it
    ''' registers the view directly: there is no name-collision loop, no learnset directory and no
    ''' ViewLearnset settings. Collection.Add with ViewName as key throws if a view option keyed
    ''' NAME_InstrCls already exists.
    ''' </summary>
    Public Function InsertInstructionClassifier() As Boolean
        'If instruction classifier doesn't exist, query user
        'whether they want one.
        Dim vViewOption As clsViewOptions

        If MessageBox.Show(MESSAGE_AddInstr, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then

            vViewOption = New clsViewOptions
            vViewOption.bSupportInstructions = True
            vViewOption.bSupportLearnset = False
            vViewOption.bUseExistingLearnset = False
            vViewOption.ClassifierDocType = "Asci"
            vViewOption.ClassifierType = "InstructionClassifier"
            vViewOption.LearnsetManagement = clsViewOptions.eLSManagement.eLSMEmpty
            vViewOption.ViewName = NAME_InstrCls
            vViewOption.ProjectLearnPath = m_ProjOptions.ProjLearnsetPath


            m_ViewOptions.Add(vViewOption, vViewOption.ViewName)
            m_Project.AddView(vViewOption.ClassifierType, vViewOption.ViewName)
            ' Cached before display, so the instruction control shows the current class against
            ' the new view.
            m_oInstructionClassifier = m_Project.Views.Item(vViewOption.ViewName)

            InsertInstructionClassifier = True

            CtlInstructions.DisplayInstructions(m_SelectedClass, m_oInstructionClassifier)

        Else
            InsertInstructionClassifier = False
        End If
    End Function

    ''' <summary>
    ''' With defViewOptions, the supplied object itself is filled in and registered. Without it, a
    ''' fresh object is made, which requires DisplayDialog True so the user can fill it in;
    ''' otherwise an exception is thrown. Returns False only when the dialog is cancelled, and then
    ''' nothing is registered, though m_ViewCount has already advanced.
    ''' </summary>
    Public Function InternalAddView(ByVal pPreviousDlg As System.Windows.Forms.Form, _
            Optional ByVal defViewOptions As clsViewOptions = Nothing, Optional ByVal DisplayDialog As Boolean = True) As Boolean
        Dim vViewOption As clsViewOptions
        Dim dialog As dlgAddView
        Dim OldBackupPath As String
        Dim Learnset As CscFileDocSet
        Dim BackupPathExists As Boolean
        Dim bNewName As Boolean

        If defViewOptions IsNot Nothing Then
            vViewOption = defViewOptions
        Else
            If Not DisplayDialog Then
                Throw New Exception("Invalid argument for InternalAddView")
            End If
            vViewOption = New clsViewOptions()
        End If


        'bug 3638 force name change if suggested name exists as directory 
        If Not DisplayDialog And Len(vViewOption.ViewName) > 0 Then
            bNewName = True
        Else
            bNewName = False
        End If

        ' A caller-supplied name is tried, once, only when no dialog is shown; every later pass,
        ' and every pass in dialog mode, uses NAME_View & m_ViewCount. The loop repeats while the
        ' name exists in m_Project.Views or the LearnsetPath directory exists. For example, with
        ' m_ViewCount 2 and a taken name, pass one keeps the name and bumps the counter to 3, then
        ' pass two tries NAME_View & "3" and the counter becomes 4.
        Do
            If Not bNewName Then vViewOption.ViewName = NAME_View & m_ViewCount

            m_ViewCount = m_ViewCount + 1


            vViewOption.ProjectLearnPath = m_ProjOptions.ProjLearnsetPath

            BackupPathExists = Directory.Exists(vViewOption.LearnsetPath)

            bNewName = False

        Loop While m_Project.Views.ItemNameExists(vViewOption.ViewName) Or BackupPathExists
        If DisplayDialog Then
            dialog = New dlgAddView()
            ' The dialog may change the view option before registration; cancelling returns False
            ' before anything is created.
            If Not dialog.DisplayDialog(vViewOption, m_Project) Then Return False
            Refresh()
        End If
        If vViewOption.bSupportLearnset Then
            ' The view's directory under ProjLearnsetPath is created before SetupLearnset, and
            ' only for views that support a learnset.
            Directory.CreateDirectory(m_ProjOptions.ProjLearnsetPath & "\" & vViewOption.ViewName)
            Learnset = SetupLearnset(pPreviousDlg, vViewOption)
            vViewOption.Learnset = Learnset
        End If

        m_ViewOptions.Add(vViewOption, vViewOption.ViewName)
        ' The per-view project settings below use index Views.Count - 1, which assumes the view
        ' just added is the last one in zero-based order.
        m_Project.AddView(vViewOption.ClassifierType, vViewOption.ViewName)
        'Bug: 9109 Set "ViewLearnsetManagement" and "ViewLearnsetPath" for new views
        m_Project.ViewLearnsetManagement(m_Project.Views.Count - 1) = vViewOption.LearnsetManagement


        Select Case vViewOption.LearnsetManagement
            Case clsViewOptions.eLSManagement.eLSMCopy
                ' Stores a copy-mode path relative to the project base by dropping as many leading
                ' characters as ProjBasePath has. For example, base "D:\Proj" (7 chars) and
                ' LearnsetPath "D:\Proj\Learn\V1" (16 chars) keep the right 9, giving "\Learn\V1".
                ' Reference mode stores ExistingLearnsetPath unchanged, and eLSMEmpty sets no
                ' path.
                m_Project.ViewLearnsetPath(m_Project.Views.Count - 1) = Microsoft.VisualBasic.Right(vViewOption.LearnsetPath, Len(vViewOption.LearnsetPath) - Len(m_ProjOptions.ProjBasePath))
            Case clsViewOptions.eLSManagement.eLSMReference
                m_Project.ViewLearnsetPath(m_Project.Views.Count - 1) = vViewOption.ExistingLearnsetPath
        End Select

        m_Project.ViewLearnsetSharedView(m_Project.Views.Count - 1) = vViewOption.LearnsetSharedView
        ' The FDS XML file is named after the view, and only learnset-supporting views get one.
        If vViewOption.bSupportLearnset Then m_Project.ViewFDSXmlPath(m_Project.Views.Count - 1) = vViewOption.ViewName & ".xml"

        If vViewOption.bSupportInstructions Then
            m_oInstructionClassifier = m_Project.Views.Item(vViewOption.ViewName)
        End If

        ' The file lists, result matrix and class tree are refreshed so the new view appears
        ' everywhere.
        CtlFileLists.UpdateViews(m_ViewOptions)
        CtlResultMatrix.UpdateViews(m_Project, m_ViewOptions)
        UpdateClassTree()
        Return True
    End Function


    ''' <summary>
    ''' Trains every view that has a learnset, then extraction, then saves the project and refreshes
    ''' the extraction training folder.
    ''' </summary>
    Private Sub TrainProject()
        Dim iViewCount As Integer
        Dim i As Integer
        Dim Learnset As CscFileDocSet
        Dim dlgTrainview As dlgProgress
        Dim sViewName As String
        Dim optTemp As clsViewOptions

        If m_Project Is Nothing Then Exit Sub

        'Bug: 7111 check if project has been modified and ask the user
        If m_ProjModified Then
            Dim AskForSaveBeforeTraining As Boolean
            ' The stored value defaults to "0", which reads as False, so the prompt is shown. The
            ' flag is checked again after ShowNotAgain, so the dialog's choice reaches it through
            ' that argument; if set, it is saved as CStr(CInt(True)), "-1", which
            ' CBool(CInt("-1")) reads back as True, and the prompt is not shown again. Only Cancel
            ' aborts; the project is saved after training by OnSaveProject.
            AskForSaveBeforeTraining = CBool(CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "AskForSaveBeforeTraining", "0")))
            If Not AskForSaveBeforeTraining Then
                Dim ctlNotAgain As Galtarix.Shared.dlgNotAgain
                ctlNotAgain = New Galtarix.Shared.dlgNotAgain()
                If ctlNotAgain.ShowNotAgain(Me, CAPTION_SaveProject, MESSAGE_YouMadeChanges, AskForSaveBeforeTraining) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                If AskForSaveBeforeTraining Then
                    Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "AskForSaveBeforeTraining", CStr(CInt(True)))
                End If
            End If
        End If

        iViewCount = m_Project.Views.Count

        ' Views and view options are paired by position in the loop, so differing counts would
        ' mismatch learnsets and view names; training is refused instead.
        If iViewCount <> m_ViewOptions.Count Then
            MessageBox.Show( _
                String.Format(ERROR_InconsistentViewSettings, CStr(iViewCount), CStr(m_ViewOptions.Count)), _
                m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        dlgTrainview = New dlgProgress()
        ' One Try wraps the whole loop, so an exception stops training for the remaining views,
        ' but extraction training and the save below still run.
        Try
            For i = 1 To iViewCount
                optTemp = m_ViewOptions.Item(i)
                Learnset = optTemp.Learnset

                If Not Learnset Is Nothing Then
                    ' The view name comes from the project view at the same position i as the view
                    ' option.
                    sViewName = m_Project.Views.Item(i).Name
                    dlgTrainview.TrainDocSet(m_Project, Learnset, sViewName, String.Format( _
                    CAPTION_PerformingTraining, sViewName), _
                    STATUS_TrainFiles, Me)
                End If
            Next i
        Catch exTrainSet As Exception
            Cursor = Cursors.Default
            MsgBox(exTrainSet.Message, MsgBoxStyle.Exclamation, _
oIApplication.MsgBoxTitle)
        End Try

        'train extraction
        Try
            ' Extraction training runs even when classification training failed, and its own
            ' failure is only reported.
            dlgTrainview.TrainExtraction(m_Project, _
                CAPTION_PerformingExtractionTraining, STATUS_TrainFiles, Me)
        Catch exTrainSet As Exception
            Cursor = Cursors.Default
            MsgBox(exTrainSet.Message, MsgBoxStyle.Exclamation, _
oIApplication.MsgBoxTitle)
        End Try

        OnSaveProject(False, "")
        CtlFileLists.UpdateCurrentExtractionTrainingFolder()
        CtlFileLists.SetClass(m_SelectedClass)   'Bug: 4273. Set the selected class again to ensure FileList.xml in extraction subdir are saved. 
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same steps as TrainProject without extraction training and without the extraction folder and
    ''' class refresh: classification training of each view with a learnset, then a save.
    ''' </summary>
    Private Sub TrainClassification()
        Dim iViewCount As Integer
        Dim i As Integer
        Dim Learnset As CscFileDocSet
        Dim dlgTrainview As dlgProgress
        Dim sViewName As String
        Dim optTemp As clsViewOptions

        If m_Project Is Nothing Then Exit Sub

        'Bug: 7111 check if project has been modified and ask the user
        If m_ProjModified Then
            Dim AskForSaveBeforeTraining As Boolean
            AskForSaveBeforeTraining = CBool(CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "AskForSaveBeforeTraining", "0")))
            If Not AskForSaveBeforeTraining Then
                Dim ctlNotAgain As Galtarix.Shared.dlgNotAgain
                ctlNotAgain = New Galtarix.Shared.dlgNotAgain()
                If ctlNotAgain.ShowNotAgain(Me, CAPTION_SaveProject, MESSAGE_YouMadeChanges, AskForSaveBeforeTraining) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                If AskForSaveBeforeTraining Then
                    Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "AskForSaveBeforeTraining", CStr(CInt(True)))
                End If
            End If
        End If

        iViewCount = m_Project.Views.Count

        If iViewCount <> m_ViewOptions.Count Then
            MessageBox.Show( _
                String.Format(ERROR_InconsistentViewSettings, CStr(iViewCount), CStr(m_ViewOptions.Count)), _
                m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        dlgTrainview = New dlgProgress()
        Try
            For i = 1 To iViewCount
                optTemp = m_ViewOptions.Item(i)
                Learnset = optTemp.Learnset

                If Not Learnset Is Nothing Then
                    sViewName = m_Project.Views.Item(i).Name
                    dlgTrainview.TrainDocSet(m_Project, Learnset, sViewName, String.Format( _
                    CAPTION_PerformingTraining, sViewName), _
                    STATUS_TrainFiles, Me)
                End If
            Next i
        Catch exTrainSet As Exception
            Cursor = Cursors.Default
            MsgBox(exTrainSet.Message, MsgBoxStyle.Exclamation, _
oIApplication.MsgBoxTitle)
        End Try

        OnSaveProject(False, "")

        Cursor = Cursors.Default
    End Sub

End Class
