' Lets the user keep a list of sample documents for one class of a project, add the current
' document to it, remove entries, browse entries in a zone viewer, and build segmentation form
' definitions (.mfd files) from the first five samples. The host must set Project, CscClass, BR,
' XDoc, ZoneViewer and dlgLocZone before calling InitialUpdate, because the list is filled from
' m_Project by m_Class.Name. Row N of the list is sample N of the project, and row 0 is the
' reference. Generation runs one pass per page of the reference and then a last pass, writing Seg_
' files into the class sample path. CheckSeg looks for Seg_0.mfd and Seg_Last.mfd to set the
' status label, and page images are unloaded after use to limit memory.
Option Explicit On

Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.AutoFormsPreProc
Imports Galtarix.Cascade.Forms
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Shared
Imports Galtarix.Transformation


Public Class ctlGeneral
    Inherits System.Windows.Forms.UserControl
    Implements ILocZoneControl

    ''' <summary>
    ''' Every message box and label text in this control is read from this resource set by key.
    ''' </summary>
    Dim m_ResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.Locator.A2iAZone.ctlGeneral_lng", GetType(ctlGeneral).Module.Assembly)
    ''' <summary>
    ''' These fields are only ever set by the host through the write-only properties below; this
    ''' control never creates them.
    ''' </summary>
    Dim m_Project As Galtarix.Cascade.Project.CscProject
    Dim m_Class As Galtarix.Cascade.Project.CscClass
    Dim m_BR As clsBR
    Dim m_XDoc As Galtarix.Cascade.XDoc.CscXDocument
    Dim m_ZoneViewer As frmZoneView
    Dim m_dlgLocZone As dlgLocZone


    Public Sub New()
        InitializeComponent()
        ' SupportsTransparentBackColor must be set before BackColor is assigned Color.Transparent,
        ' because WinForms rejects a transparent back colour on a control without that style.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        BackColor = Color.Transparent

        ' The status stays "not available" until CheckSeg runs in InitialUpdate or after
        ' generation.
        lblBRStatus.Text = m_ResMgr.GetString("InfoNotAvailable")
        TreeSamples_Initialize()

    End Sub
    Public WriteOnly Property dlgLocZone() As dlgLocZone
        Set(ByVal Value As dlgLocZone)
            m_dlgLocZone = Value
        End Set
    End Property
    Public WriteOnly Property Project() As Galtarix.Cascade.Project.CscProject
        Set(ByVal Value As Galtarix.Cascade.Project.CscProject)
            m_Project = Value
        End Set
    End Property
    Public WriteOnly Property CscClass() As Galtarix.Cascade.Project.CscClass
        Set(ByVal Value As Galtarix.Cascade.Project.CscClass)
            m_Class = Value
        End Set
    End Property
    Public WriteOnly Property BR() As clsBR
        Set(ByVal Value As clsBR)
            m_BR = Value
        End Set
    End Property
    Public WriteOnly Property XDoc() As Galtarix.Cascade.XDoc.CscXDocument
        Set(ByVal Value As Galtarix.Cascade.XDoc.CscXDocument)
            ' The previous document's page images are released before the reference is replaced,
            ' and DocChanged then re-evaluates the Insert button for the new document.
            If Not (m_XDoc Is Nothing) Then
                m_XDoc.CDoc.UnloadImages()
            End If
            m_XDoc = Value
            DocChanged()
        End Set
    End Property
    Public WriteOnly Property ZoneViewer() As frmZoneView
        Set(ByVal Value As frmZoneView)
            m_ZoneViewer = Value
        End Set
    End Property
    Public Sub Activate(ByVal Activate As Boolean) Implements ILocZoneControl.Activate

    End Sub

    Public Event ShowHelp As ILocZoneControl.ShowHelpEventHandler Implements ILocZoneControl.ShowHelp

    Public Sub InitialUpdate() Implements ILocZoneControl.InitialUpdate
        TreeSamples_Load()

        ' Row 0 is the reference sample, so it is selected first when samples exist.
        If TreeSamples.ListCount > 0 Then
            TreeSamples.ListIndex = 0
            TreeSamples.Selected(0) = True
        End If

        CheckSeg()
        ' Insert stays disabled until a later DocChanged call (from the XDoc setter, DisplaySample
        ' or TreeSamples_ShowSample) decides otherwise.
        btnInsert.Enabled = False
    End Sub

    Public Event Modified As ILocZoneControl.ModifiedEventHandler Implements ILocZoneControl.Modified

    Public Sub Save() Implements ILocZoneControl.Save

    End Sub

    Public Sub UpdateControls() Implements ILocZoneControl.UpdateControls

    End Sub

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        ' Without a current document there is nothing to insert, and a read-only project refuses
        ' the change.
        If m_XDoc Is Nothing _
        OrElse CheckProjectReadOnly(m_Project) Then Exit Sub

        Dim CscImg As Galtarix.Cascade.Image.CscImage, Index As Integer, LargeDoc As Boolean = False

        ' Only the first source file's type is checked; a PDF is treated as large and its pages
        ' are not checked one by one.
        If m_XDoc.CDoc.SourceFiles.ItemByIndex(0).FileType = "PDF" Then
            LargeDoc = True
        Else
            ' For other sources every page image is loaded and the document is rejected at the
            ' first page that fails to load or is under 96 dpi on either axis; any non-binary page
            ' marks it as large.
            For Index = 0 To m_XDoc.CDoc.Pages.Count - 1
                CscImg = m_XDoc.CDoc.Pages.ItemByIndex(Index).GetImage
                If CscImg Is Nothing Then
                    MsgBox(String.Format(m_ResMgr.GetString("CouldNotLoadPage"), Index + 1), MsgBoxStyle.OkOnly, AppTitle)
                    Exit Sub
                End If
                If (CscImg.XResolution < 96) Or (CscImg.YResolution < 96) Then
                    MsgBox(String.Format(m_ResMgr.GetString("DocHasLowResolution"), Index + 1), MsgBoxStyle.OkOnly, AppTitle)
                    Exit Sub
                End If
                If Not CscImg.IsBinary Then LargeDoc = True
                ' Images are unloaded after page indexes 4, 9, 14 and so on, so at most five page
                ' images stay loaded at once.
                If Index Mod 5 = 4 Then m_XDoc.CDoc.UnloadImages()
            Next
            CscImg = Nothing
        End If

        ' Confirmation is asked only when the document is large and has more than 20 pages: a
        ' 21-page PDF prompts, a 21-page all-binary document does not.
        If LargeDoc And m_XDoc.CDoc.Pages.Count > 20 Then
            If MsgBox(String.Format(m_ResMgr.GetString("LargeDocument"), m_XDoc.CDoc.Pages.Count), MsgBoxStyle.OkCancel, AppTitle) = vbCancel Then Exit Sub
        End If

        m_Project.AddSampleDoc(m_Class.Name, m_XDoc)
        ' The new sample is appended, so it is read back at index count-1 and its file name
        ' becomes the new, selected last row.
        Dim XDocSample As Galtarix.Cascade.XDoc.CscXDocument = m_Project.GetSampleDoc(m_Class.Name, m_Project.GetSampleDocCount(m_Class.Name) - 1)

        TreeSamples_Add(XDocSample.FileName)
        TreeSamples.ListIndex = TreeSamples.ListCount - 1
        TreeSamples.Selected(TreeSamples.ListCount - 1) = True
        btnDelete.Enabled = (TreeSamples.ListCount > 0)

        RaiseEvent Modified()

        ' The hint appears only when the sixth row is added, since generation reads just rows 0 to
        ' 4.
        If TreeSamples.ListCount = 6 Then
            MsgBox(m_ResMgr.GetString("OnlyFiveSamplesNeeded"), MsgBoxStyle.OkOnly, AppTitle)
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If CheckProjectReadOnly(m_Project) Then Exit Sub
        If TreeSamples.ListIndex < 0 Then Exit Sub

        ' Only rows 0 to 4 feed the segmentation files, so deleting one of them while those files
        ' exist asks for confirmation and erases them; later rows are removed without a prompt.
        If TreeSamples.ListIndex < 5 And CheckSeg() Then
            If MsgBox(m_ResMgr.GetString("ConfirmDeletion"), MsgBoxStyle.OkCancel, AppTitle) = MsgBoxResult.Cancel Then Exit Sub
            EraseSeg()
        End If

        ' The index is captured before TreeSamples_Load clears the list; afterwards it is clamped,
        ' so deleting row 2 of 3 selects the new last row 1.
        Dim SelectedIndex As Integer = TreeSamples.ListIndex
        m_Project.RemoveSampleDoc(m_Class.Name, SelectedIndex)
        TreeSamples_Load()

        TreeSamples.ListIndex = Math.Min(SelectedIndex, TreeSamples.ListCount - 1)
        TreeSamples.Selected(Math.Min(SelectedIndex, TreeSamples.ListCount - 1)) = True
        TreeSamples_ShowSample(TreeSamples.ListIndex, False)

        RaiseEvent Modified()
    End Sub

    Private Sub btnGenerateFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateFO.Click
        If CheckProjectReadOnly(m_Project) Then Exit Sub

        GenerateFO()
    End Sub

    Private Sub TreeSamples_Initialize()
        TreeSamples.Clear()
        ' A single column with a localized header holds the file names.
        TreeSamples.Columns = 1
        TreeSamples.ColumnText(0) = m_ResMgr.GetString("ColFilename")
        TreeSamples.NoFocusStyle = 1
        TreeSamples.OpenEnded = True
        TreeSamples.RowColText = ""
    End Sub

    Private Sub TreeSamples_Load()
        Dim Index As Integer
        TreeSamples.Clear()
        ' The list is rebuilt in the project's stored order so a row index always equals the
        ' sample index passed to GetSampleDoc.
        For Index = 0 To m_Project.GetSampleDocCount(m_Class.Name) - 1
            Dim XDocSample As Galtarix.Cascade.XDoc.CscXDocument = m_Project.GetSampleDoc(m_Class.Name, Index)
            TreeSamples_Add(XDocSample.FileName)
            XDocSample.CDoc.UnloadImages()
        Next
        btnDelete.Enabled = (TreeSamples.ListCount > 0)
    End Sub

    ''' <summary>
    ''' The first row added gets the localized "Reference" suffix; the full path goes into
    ''' ItemDataString, which generation and EraseSeg use to reopen the samples.
    ''' </summary>
    Private Sub TreeSamples_Add(ByVal Fullname As String)
        If TreeSamples.ListCount = 0 Then
            TreeSamples.AddItem(System.IO.Path.GetFileName(Fullname) & " (" & m_ResMgr.GetString("Reference") & ")")
        Else
            TreeSamples.AddItem(System.IO.Path.GetFileName(Fullname))
        End If
        TreeSamples.ItemDataString(TreeSamples.ListCount - 1) = Fullname
    End Sub

    Private Sub TreeSamples_CaretChange(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles TreeSamples.CaretChange
        TreeSamples_ShowSample(e.index, False)
    End Sub

    Private Sub TreeSamples_ItemClickAgain(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles TreeSamples.ItemClickAgain
        TreeSamples_ShowSample(e.index, False)
    End Sub

    Private Sub TreeSamples_ItemDblClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles TreeSamples.ItemDblClick
        If e.index >= 0 Then
            TreeSamples_ShowSample(e.index, True)
        End If
    End Sub

    Private Sub TreeSamples_ShowSample(ByVal Index As Integer, ByVal MakeVisible As Boolean)
        ' When showing is not forced and the viewer exists but is hidden, nothing is loaded, so
        ' moving through the list does not read images for an unseen viewer.
        If MakeVisible = False And Not (m_ZoneViewer Is Nothing) Then
            If Not m_ZoneViewer.Visible Then Exit Sub
        End If

        If Index >= 0 And Index < TreeSamples.ListCount Then
            Dim XDocSample As Galtarix.Cascade.XDoc.CscXDocument = m_Project.GetSampleDoc(m_Class.Name, Index)
            ' The sample is wrapped in a document node with an XDoc representation for dlgLocZone;
            ' the third argument is True only for row 0, the reference.
            Dim DocNode As New CscDocNode
            Dim XDocNode As New CscXDocNode
            DocNode.Representations.Append(XDocNode)
            XDocNode.XDoc = XDocSample
            If (Index = 0) Then
                m_dlgLocZone.SetDocNode(DocNode, True, True)
                m_ZoneViewer.ShowXDoc(XDocSample, True, True)
            Else
                m_dlgLocZone.SetDocNode(DocNode, True, False)
                m_ZoneViewer.ShowXDoc(XDocSample, True, False)
            End If
            ' Tells the viewer whether a previous and a next sample exist and its position: row 0
            ' of 3 gives (False, True, 0).
            m_ZoneViewer.SetDocProps(Index > 0, Index < TreeSamples.ListCount() - 1, Index)
            If MakeVisible Then
                m_ZoneViewer.Show()
            End If
            ' Re-evaluated after showing so Insert follows the viewer's IsSample state.
            DocChanged()
            XDocSample.CDoc.UnloadImages()
        Else
            ' An out-of-range row, such as -1 after the list empties, clears the viewer.
            m_ZoneViewer.Clear()
        End If
    End Sub


    Public Sub DocChanged()
        ' Insert is enabled only when the viewer shows the current document rather than a sample
        ' and that document exists and is not protected; with no viewer the button is left
        ' unchanged.
        If Not (m_ZoneViewer Is Nothing) Then
            If m_ZoneViewer.IsSample Then
                btnInsert.Enabled = False
            ElseIf Not (m_XDoc Is Nothing) AndAlso Not m_XDoc.IsProtected Then
                btnInsert.Enabled = True
            Else
                btnInsert.Enabled = False
            End If
        End If
    End Sub

    Public Sub DisplaySample(ByVal IsSample As Boolean, ByVal Position As Integer)
        If IsSample Then
            ' The requested position is clamped to the last row: position 7 with 5 rows selects
            ' row 4.
            Dim tmp As Integer = Math.Min(Position, TreeSamples.ListCount() - 1)
            TreeSamples.ListIndex = tmp
            TreeSamples.Selected(tmp) = True
            TreeSamples_ShowSample(tmp, False)
        End If
        DocChanged()
    End Sub

    Public Sub PrevDocPressed()
        ' Moves one row back, never before row 0, and shows that sample.
        If TreeSamples.ListIndex > 0 Then
            TreeSamples.ListIndex -= 1
            TreeSamples.Selected(TreeSamples.ListIndex) = True
            TreeSamples_ShowSample(TreeSamples.ListIndex, False)
        End If
    End Sub

    Public Sub NextDocPressed()
        ' Moves one row forward, never past the last row, and shows that sample.
        If TreeSamples.ListIndex < TreeSamples.ListCount() - 1 Then
            TreeSamples.ListIndex += 1
            TreeSamples.Selected(TreeSamples.ListIndex) = True
            TreeSamples_ShowSample(TreeSamples.ListIndex, False)
        End If
    End Sub

    Private Sub GenerateFO()
        Dim RefXDoc As Galtarix.Cascade.XDoc.CscXDocument = New Galtarix.Cascade.XDoc.CscXDocument
        Dim SampleXDoc As Galtarix.Cascade.XDoc.CscXDocument = New Galtarix.Cascade.XDoc.CscXDocument

        ' Generation needs rows 0 to 4, so fewer than five samples stops it before any work.
        If TreeSamples.ListCount < 5 Then
            MsgBox(m_ResMgr.GetString("FivePagesNeeded"), MsgBoxStyle.OkOnly, AppTitle)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        Dim dlgProgress As New dlgProgress
        m_dlgLocZone.AddOwnedForm(dlgProgress)

        Try
            Dim Index As Integer, MaxPage As Integer
            ' The reference's page count decides how many per-page passes run.
            RefXDoc = GetDecryptXDoc(TreeSamples.ItemDataString(0))
            MaxPage = RefXDoc.CDoc.Pages.Count()

            ' Showing Dialog always with 5 samples plus looping through available pages
            ' plus last adjustments
            Dim maxValue As Integer = 5 + MaxPage + 1
            ' For a 3-page reference maxValue is 9: steps 1 to 5 are OCR, 6 to 8 are pages and 9
            ' is the last pass.
            dlgProgress.Init(m_ResMgr.GetString("ProgressDialogTitle"), m_ResMgr.GetString("ProgressDialogStep"), maxValue)
            dlgProgress.Show()
            dlgProgress.Refresh()

            For Sample As Integer = 0 To 4
                dlgProgress.Progress(Sample + 1, String.Format(m_ResMgr.GetString("OcrOnSample"), Sample + 1), False)
                SampleXDoc = GetDecryptXDoc(TreeSamples.ItemDataString(Sample))
                ' Each of the five samples is checked for OCR through dlgLocZone before field
                ' detection uses it.
                m_dlgLocZone.CheckXDocForOCR(SampleXDoc)
            Next

            For Index = 0 To MaxPage - 1
                dlgProgress.Progress(5 + Index + 1, String.Format(m_ResMgr.GetString("SegmentationOnPage"), Index + 1), False)
                ' The per-page loop stops at the first page some sample lacks, but the last-page
                ' pass below still runs.
                If Not GenerateFO(RefXDoc, Index) Then
                    Exit For
                End If
            Next

            dlgProgress.Progress((5 + MaxPage + 1), m_ResMgr.GetString("SegmentationOnLastPage"), False)
            ' Now generate Segmentation master FO
            GenerateFO(RefXDoc, -1)

            CheckSeg()

            dlgProgress.Progress(maxValue, "", True)
            dlgProgress.Hide()
        Catch ex As Exception
            ' Any failure is reported with its message; the cleanup below, saving m_BR and the
            ' background update run either way.
            MsgBox(m_ResMgr.GetString("ErrorInGenerateFO") & ex.Message, MsgBoxStyle.OkOnly, AppTitle)
        End Try

        m_dlgLocZone.RemoveOwnedForm(dlgProgress)
        dlgProgress.Dispose()

        m_BR.Save()
        m_dlgLocZone.BackgroundUpdated()
        Cursor = Cursors.Default
    End Sub

    Private Sub OnXDocument_LoadProtectedXDoc(ByRef cscDecryptionToken As Galtarix.Cascade.XDoc.CscDecryptionToken)
        ' The decryption token is handed to UnlockEncryptionKey to authorize and unlock a
        ' protected document.
        UnlockEncryptionKey.AuthorizeAndUnlock(cscDecryptionToken)
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''
    '   FO Generation Function pass -1 for last segmentation adjustment
    '''''''''''''''''''''''''''''''''''''''''''''''
    Private Function GenerateFO(ByVal XDocRef As Galtarix.Cascade.XDoc.CscXDocument, ByVal MP As Integer) As Boolean
        ' For page MP, or the last page when MP is -1, the reference page and the same page of
        ' samples 1 to 4 go into field detection, its result builds the preprocessing, the
        ' reference page builds the registration, and the form definition is saved; False means
        ' nothing was saved.
        Dim SampleXDoc As Galtarix.Cascade.XDoc.CscXDocument = New Galtarix.Cascade.XDoc.CscXDocument
        Dim FieldDetection As Galtarix.Cascade.Forms.CscFieldDetection
        Dim AutoReg As Galtarix.Cascade.Forms.CscAutoRegistration = New Galtarix.Cascade.Forms.CscAutoRegistration
        Dim FormPreProcessing As CscAutoFormsPreprocessing = New CscAutoFormsPreprocessing
        FieldDetection = New Galtarix.Cascade.Forms.CscFieldDetection
        Dim FormDefinition As MpsFormDef = New MpsFormDef
        Dim PageIndex As Integer, Index As Integer
        Dim PageString As String
        Dim PointerOld As System.Windows.Forms.Cursor

        ' The caller's cursor is restored on every return path.
        PointerOld = Cursor
        Cursor = Cursors.WaitCursor

        ' dlgLocZone maps MP to the file name part and to the page index in the reference.
        PageString = m_dlgLocZone.PageToString(MP)
        PageIndex = m_dlgLocZone.PageToInt(XDocRef, MP)

        If MP <> -1 Then
            FieldDetection.OCRPageIndex = PageIndex
            For Index = 0 To 4
                If Index = 0 Then
                    FieldDetection.SetReferenceImage(XDocRef.CDoc.Pages.ItemByIndex(PageIndex).GetBitonalImage(m_Project.ColorConversion), TreeSamples.ItemDataString(0))
                Else
                    SampleXDoc = GetDecryptXDoc(TreeSamples.ItemDataString(Index))
                    ' A sample shorter than the reference ends this page with False: with a 4-page
                    ' reference and a 3-page sample, page index 3 fails.
                    If (PageIndex >= SampleXDoc.CDoc.Pages.Count) Then
                        Cursor = PointerOld
                        Return False
                    End If
                    FieldDetection.AddSampleImage(SampleXDoc.CDoc.Pages.ItemByIndex(PageIndex).GetBitonalImage(m_Project.ColorConversion), TreeSamples.ItemDataString(Index))
                End If
            Next
        Else
            ' The last pass uses the final page of each of the five samples, with row 0 reopened
            ' from its path rather than taken from XDocRef; a sample without pages aborts with a
            ' message.
            FieldDetection.OCRPageIndex = 0

            For Index = 0 To 4
                SampleXDoc = GetDecryptXDoc(TreeSamples.ItemDataString(Index))
                If SampleXDoc.CDoc.Pages.Count = 0 Then
                    Cursor = PointerOld
                    MsgBox(m_ResMgr.GetString("DocHasNoPages"), MsgBoxStyle.OkOnly, AppTitle)
                    Return False
                End If
                If Index = 0 Then
                    FieldDetection.SetReferenceImage(SampleXDoc.CDoc.Pages.ItemByIndex(SampleXDoc.Pages.Count - 1).GetBitonalImage(m_Project.ColorConversion), TreeSamples.ItemDataString(0))
                Else
                    FieldDetection.AddSampleImage(SampleXDoc.CDoc.Pages.ItemByIndex(SampleXDoc.Pages.Count - 1).GetBitonalImage(m_Project.ColorConversion), TreeSamples.ItemDataString(Index))
                End If
            Next
        End If

        ' Detection runs once the reference and four sample images are loaded.
        FieldDetection.DetectFields()

        FormPreProcessing.InitializeFromFieldDetection(FieldDetection)
        FormDefinition.Preprocessing.AddPrepMethod(FormPreProcessing)

        AutoReg.SetModes(1 + 2)

        ' The registration template is always taken from XDocRef at PageIndex, in the last pass
        ' too.
        AutoReg.AddTemplateImage(XDocRef.CDoc.Pages.ItemByIndex(PageIndex).GetBitonalImage(m_Project.ColorConversion))
        AutoReg.CreateProfile()
        FormDefinition.Registration.InitializeFromAutoRegistration(AutoReg)
        ' The file is saved as Seg_ plus the page string plus .mfd in the class sample folder,
        ' which CheckSeg and EraseSeg read.
        FormDefinition.FileName = m_dlgLocZone.GetSamplePath(m_Class) & "\Seg_" & PageString & ".mfd"

        FormDefinition.Save()
        Cursor = PointerOld

        Return True
    End Function

    Private Function CheckSeg() As Boolean
        Dim SampleDir As String

        ' True only with at least five rows and both Seg_0.mfd and Seg_Last.mfd present; files for
        ' other pages are not checked.
        CheckSeg = True
        If TreeSamples.ListCount < 5 Then
            CheckSeg = False
            GoTo ExitFunction
        End If

        SampleDir = m_dlgLocZone.GetSamplePath(m_Class)
        If Not System.IO.File.Exists(SampleDir & "\Seg_0.mfd") Then
            CheckSeg = False
            GoTo ExitFunction
        End If
        If Not System.IO.File.Exists(SampleDir & "\Seg_Last.mfd") Then
            CheckSeg = False
            GoTo ExitFunction
        End If

ExitFunction:
        ' Every path reaches this label, so the status label always matches the result.
        If CheckSeg Then
            lblBRStatus.Text = m_ResMgr.GetString("InfoAvailable")
        Else
            lblBRStatus.Text = m_ResMgr.GetString("InfoNotAvailable")
        End If
    End Function

    Private Sub EraseSeg()
        Dim XDocSample As Galtarix.Cascade.XDoc.CscXDocument = New Galtarix.Cascade.XDoc.CscXDocument
        Dim Path As String
        Dim Index As Integer
        Dim PageNum As Integer

        Dim SampleXDoc As Galtarix.Cascade.XDoc.CscXDocument

        ' The row-0 reference at call time gives the page count; btnDelete calls this before
        ' removing the row.
        SampleXDoc = GetDecryptXDoc(TreeSamples.ItemDataString(0))

        PageNum = SampleXDoc.CDoc.Pages.Count()

        Path = m_dlgLocZone.GetSamplePath(m_Class)
        ' Deletes Seg_0.mfd up to Seg_(count-1).mfd, each in its own Try so a missing or locked
        ' file does not stop the rest.
        For Index = 0 To PageNum - 1
            Try
                System.IO.File.Delete(Path & "\Seg_" & Index.ToString & ".mfd")
            Catch e As Exception
            End Try
        Next
        Try
            System.IO.File.Delete(Path & "\Seg_Last.mfd")
        Catch e As Exception
        End Try

        ' The label is reset without a CheckSeg call, since the files were just removed.
        lblBRStatus.Text = m_ResMgr.GetString("InfoNotAvailable")

    End Sub
End Class
