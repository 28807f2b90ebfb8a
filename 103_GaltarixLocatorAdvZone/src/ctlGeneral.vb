' Manages the list of sample documents stored in the project for one class and builds per-page
' segmentation form definitions from the first five samples. The host passes in the project,
' class, current document, zone viewer, locator dialog and zone locator through write-only
' properties; the project, class, viewer and dialog are used without null checks, so they must be
' set before InitialUpdate. Insert copies the open document into the project as a sample, and
' Delete removes the selected sample. Selecting a row shows that sample in both the dialog and the
' viewer. GenerateFO writes Seg_*.mfd files under the class sample path, and CheckSeg reports in
' the status label whether the first and last of these files exist.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Forms
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Cascade.AdvZoneLoc
Imports Infragistics.Win
Imports Galtarix.Shared.modMain
Imports Galtarix.Locator.modInfo

''' <summary>
''' Of the ILocZoneControl members, Activate, Save and UpdateControls do nothing; InitialUpdate and
''' the Modified event carry the behaviour.
''' </summary>
Public Class ctlGeneral

    Implements ILocZoneControl

    '################################
    '## Local Variables

    Private m_Project As CscProject
    Private m_Class As CscClass
    ''' <summary>
    ''' Holds the document currently open in the host. It is the candidate for Insert and is
    ''' separate from the samples already stored in the project.
    ''' </summary>
    Private m_XDoc As CscXDocument
    ''' <summary>
    ''' The viewer's ReferenceDocument always tracks sample 0 of the list, or Nothing once the list
    ''' becomes empty.
    ''' </summary>
    Private m_ZoneViewer As frmZoneView
    Private m_dlgLocZone As dlgLocZone
    ''' <summary>
    ''' Its anchor zones are reset or invalidated whenever the reference sample (row 0) changes.
    ''' </summary>
    Private m_oZoneLoc As CscAdvZoneLocator

    '################################
    '## Constructor

    Public Sub New()

        MyBase.New

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        ' A transparent BackColor is accepted only when SupportsTransparentBackColor is set, so
        ' this style must be set before the next line assigns Color.Transparent.
        Me.SetStyle(ControlStyles.UserPaint Or _
            ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
        ' The status stays "not available" until CheckSeg runs during InitialUpdate.
        lblBRStatus.Text = My.Resources.ctlGeneral_lng.InfoNotAvailable
        TreeSamples_Initialize()

    End Sub 'New

    '################################
    '## Properties

    Public WriteOnly Property oLocZone() As CscAdvZoneLocator
        Set(ByVal Value As CscAdvZoneLocator)
            m_oZoneLoc = Value
        End Set
    End Property

    Public WriteOnly Property dlgLocZone() As dlgLocZone
        Set(ByVal Value As dlgLocZone)
            m_dlgLocZone = Value
        End Set
    End Property

    Public WriteOnly Property Project() As CscProject
        Set(ByVal Value As CscProject)
            m_Project = Value
        End Set
    End Property

    Public WriteOnly Property CscClass() As CscClass
        Set(ByVal Value As CscClass)
            m_Class = Value
        End Set
    End Property

    Public WriteOnly Property XDoc() As CscXDocument
        Set(ByVal Value As CscXDocument)
            m_XDoc = Value
            ' Assigning a document immediately recomputes whether Insert may be enabled.
            DocChanged()
        End Set
    End Property

    Public WriteOnly Property ZoneViewer() As frmZoneView
        Set(ByVal Value As frmZoneView)
            m_ZoneViewer = Value
        End Set
    End Property

    '################################
    '## ILocZoneControl Methods

    Public Sub Activate(ByVal Activate As Boolean) Implements ILocZoneControl.Activate
        'nop
    End Sub

    Public Sub InitialUpdate() Implements ILocZoneControl.InitialUpdate

        ' Rebuilds the list from the project, selects row 0 if any rows exist, and refreshes the
        ' segmentation status. Insert starts disabled; only DocChanged can enable it again.
        TreeSamples_Load()
        If TreeSamples.ListCount > 0 Then
            TreeSamples.ListIndex = 0
            TreeSamples.Selected(0) = True
        End If
        CheckSeg()
        btnInsert.Enabled = False

    End Sub

    Public Event Modified As ILocZoneControl.ModifiedEventHandler Implements ILocZoneControl.Modified

    Public Sub Save() Implements ILocZoneControl.Save
        ' nop
    End Sub

    Public Sub UpdateControls() Implements ILocZoneControl.UpdateControls
        ' nop
    End Sub

    '################################
    '## Event Handlers

    Private Sub btnInsert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInsert.Click

        Dim oProtectedXDoc As CscXDocument
        Dim image As Galtarix.Cascade.Image.CscImage
        Dim iPage As Integer
        Dim lsWarning As Boolean = False

        ' Insert does nothing for a read-only project or when no document is open.
        If (m_XDoc IsNot Nothing) AndAlso Not CheckProjectReadOnly(m_Project) Then
            ' Only the first source file's type is tested. A PDF skips the per-page checks and is
            ' always treated as needing the large-document warning.
            If m_XDoc.CDoc.SourceFiles.ItemByIndex(0).FileType = "PDF" Then
                lsWarning = True
            Else
                ' Each page must load and must be at least 96 DPI in both directions; otherwise a
                ' message shows the 1-based page number and the insert is abandoned. Any page that
                ' is not binary turns the warning on.
                For iPage = 0 To m_XDoc.CDoc.Pages.Count - 1

                    image = m_XDoc.CDoc.Pages.ItemByIndex(iPage).GetImage

                    If image Is Nothing Then
                        MessageBox.Show(String.Format(My.Resources.ctlGeneral_lng.CouldNotLoadPage, iPage + 1), AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                        Return
                    Else
                        If (image.XResolution < 96) Or (image.YResolution < 96) Then
                            MessageBox.Show(String.Format(My.Resources.ctlGeneral_lng.DocHasLowResolution, iPage + 1), AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                            Return
                        End If

                        If Not image.IsBinary Then lsWarning = True
                    End If

                    ' Page images are unloaded after every fifth page (iPage 4, 9, 14, …) to limit
                    ' how many images stay in memory during the scan.
                    If iPage Mod 5 = 4 Then
                        m_XDoc.CDoc.UnloadImages()
                    End If

                Next
            End If

            ' Confirmation is asked only when the warning is set and the document has more than 20
            ' pages. For example, a 25-page colour scan prompts with OK/Cancel, while a 25-page
            ' binary scan or a 10-page PDF is added without asking.
            If Not (lsWarning And (m_XDoc.CDoc.Pages.Count > 20)) OrElse MessageBox.Show(String.Format(My.Resources.ctlGeneral_lng.LargeDocument, m_XDoc.CDoc.Pages.Count), AppTitle, System.Windows.Forms.MessageBoxButtons.OKCancel) <> DialogResult.Cancel Then
                Try
                    m_Project.AddSampleDoc(m_Class.Name, m_XDoc)
                    ' The newly added sample is read back from the project as its last sample, so
                    ' the list shows the stored copy's file name rather than the open document's.
                    oProtectedXDoc = m_Project.GetSampleDoc(m_Class.Name, (m_Project.GetSampleDocCount(m_Class.Name) - 1))

                    TreeSamples_Add(oProtectedXDoc.FileName)

                    TreeSamples.ListIndex = (TreeSamples.ListCount - 1)
                    TreeSamples.Selected(TreeSamples.ListCount - 1) = True

                    btnDelete.Enabled = (TreeSamples.ListCount > 0)

                    RaiseEvent Modified()

                    ' When the new sample is the only one, it becomes the reference. Each anchor
                    ' zone is moved to page 0 at 0,0 with size 50x50 and marked invalid.
                    If TreeSamples.ListCount = 1 Then
                        m_ZoneViewer.ReferenceDocument = oProtectedXDoc
                        For i As Integer = 0 To m_oZoneLoc.AnchorZones.Count - 1
                            m_oZoneLoc.AnchorZones(i).Page = 0
                            m_oZoneLoc.AnchorZones(i).Left = 0
                            m_oZoneLoc.AnchorZones(i).Top = 0
                            m_oZoneLoc.AnchorZones(i).Width = 50
                            m_oZoneLoc.AnchorZones(i).Height = 50
                            m_oZoneLoc.AnchorZones(i).SetInvalid()
                        Next
                    End If

                    ' The message appears whenever an insert brings the count to exactly six; only
                    ' five samples are used by GenerateFO.
                    If TreeSamples.ListCount = 6 Then
                        MessageBox.Show(My.Resources.ctlGeneral_lng.OnlyFiveSamplesNeeded, AppTitle)
                    End If

                Catch ex As Exception
                    ' Any failure in the project calls is shown and swallowed. Steps already
                    ' completed, such as the added list row, are not undone.
                    MessageBox.Show(ex.Message, AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End If

    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click

        Dim lIndex As Integer

        If Not CheckProjectReadOnly(m_Project) AndAlso TreeSamples.ListIndex >= 0 Then

            ' `And` does not short-circuit, so CheckSeg runs and refreshes the label even for rows
            ' at index 5 and above. Deleting one of rows 0–4 while segmentation exists invalidates
            ' the files built from those rows, so the user must confirm and the files are then
            ' erased.
            If TreeSamples.ListIndex < 5 And CheckSeg() Then
                If MessageBox.Show(My.Resources.ctlGeneral_lng.ConfirmDeletion, AppTitle, MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                    Exit Sub
                End If
                ' EraseSeg reads sample 0 to get its page count, so it must run before
                ' RemoveSampleDoc.
                EraseSeg()
            End If

            lIndex = TreeSamples.ListIndex
            m_Project.RemoveSampleDoc(m_Class.Name, lIndex)

            ' Removing row 0 promotes the next sample to reference, so the anchor zones are marked
            ' invalid. Unlike Insert, their positions are kept.
            If lIndex = 0 Then
                For i As Integer = 0 To m_oZoneLoc.AnchorZones.Count - 1
                    m_oZoneLoc.AnchorZones(i).SetInvalid()
                Next
            End If


            ' The reload also relabels the new first row as the reference and hands it to the
            ' viewer.
            TreeSamples_Load()

            ' The selection keeps the same index, or moves to the last row if that index no longer
            ' exists. For example, deleting row 3 of 4 selects row 2.
            TreeSamples.ListIndex = Math.Min(lIndex, TreeSamples.ListCount - 1)
            TreeSamples.Selected(Math.Min(lIndex, TreeSamples.ListCount - 1)) = True

            TreeSamples_ShowSample(TreeSamples.ListIndex, False)

            RaiseEvent Modified()

            If TreeSamples.ListCount = 0 Then
                m_ZoneViewer.ReferenceDocument = Nothing
            End If

        End If

    End Sub

    Private Sub btnGenerateFO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGenerateFO.Click

        If Not CheckProjectReadOnly(m_Project) Then
            GenerateFO()
        End If

    End Sub

    ''' <summary>
    ''' Sets up a single file-name column; the list starts empty until TreeSamples_Load runs.
    ''' </summary>
    Private Sub TreeSamples_Initialize()

        TreeSamples.Clear()
        TreeSamples.Columns = 1
        TreeSamples.ColumnText(0) = My.Resources.ctlGeneral_lng.ColFilename
        TreeSamples.NoFocusStyle = NoFocusStyleConstants.NoFocusRect
        TreeSamples.OpenEnded = True
        TreeSamples.RowColText = ""

    End Sub

    ''' <summary>
    ''' Clears and refills the list in project order. Row 0 is always the viewer's reference
    ''' document.
    ''' </summary>
    Private Sub TreeSamples_Load()

        TreeSamples.Clear()

        Dim oProtectedXDoc As CscXDocument

        For i As Integer = 0 To m_Project.GetSampleDocCount(m_Class.Name) - 1

            oProtectedXDoc = m_Project.GetSampleDoc(m_Class.Name, i)
            TreeSamples_Add(oProtectedXDoc.FileName)

            ' Set the first page as the reference page 
            If i = 0 Then
                m_ZoneViewer.ReferenceDocument = oProtectedXDoc
            End If

        Next

        btnDelete.Enabled = (TreeSamples.ListCount > 0)

    End Sub

    Private Sub TreeSamples_Add(ByVal Fullname As String)

        ' if it is the first sample, indicate that it is the refence page

        If TreeSamples.ListCount = 0 Then
            ' Only the first row gets the reference suffix; rows added later show the bare file
            ' name.
            TreeSamples.AddItem(System.IO.Path.GetFileName(Fullname) & " (" + My.Resources.ctlGeneral_lng.Reference + ")")
        Else
            TreeSamples.AddItem(System.IO.Path.GetFileName(Fullname))
        End If

        ' The full path is kept as item data. GenerateFO and EraseSeg reload samples from this
        ' path, not from the displayed text.
        TreeSamples.ItemDataString(TreeSamples.ListCount - 1) = Fullname

    End Sub

    Private Sub TreeSamples_CaretChange(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_CaretChangeEvent) Handles TreeSamples.CaretChange

        ' Moving the caret shows the sample but does not open a hidden viewer.
        TreeSamples_ShowSample(e.index, False)

    End Sub

    Private Sub TreeSamples_ItemClickAgain(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles TreeSamples.ItemClickAgain

        TreeSamples_ShowSample(e.index, False)

    End Sub

    Private Sub TreeSamples_ItemDblClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles TreeSamples.ItemDblClick

        ' A double-click is the one list action that forces the viewer to open; negative indices
        ' are ignored.
        If e.index >= 0 Then
            TreeSamples_ShowSample(e.index, True)
        End If

    End Sub

    ''' <summary>
    ''' When MakeVisible is False and the viewer exists but is hidden, nothing is refreshed, so
    ''' browsing the list does not pop the viewer up. An index outside the list clears the viewer.
    ''' </summary>
    Private Sub TreeSamples_ShowSample(ByVal Index As Integer, ByVal MakeVisible As Boolean)
        ' if the make visible flag is set, the viewer will be reopened
        If (MakeVisible) OrElse (m_ZoneViewer Is Nothing) OrElse m_ZoneViewer.Visible Then
            If Index >= 0 And Index < TreeSamples.ListCount Then

                Dim xdoc As CscXDocument
                Dim oDocNode As CscDocNode
                Dim oXDocNode As CscXDocNode
                Dim reference As Boolean

                xdoc = m_Project.GetSampleDoc(m_Class.Name, Index)

                ' The sample is wrapped in a new document node with a single XDoc representation,
                ' which is the form SetDocNode takes. The reference flag is True only for row 0.
                oDocNode = New CscDocNodeClass
                oXDocNode = New CscXDocNodeClass
                oDocNode.Representations.Append(oXDocNode)
                oXDocNode.XDoc = xdoc

                reference = (Index = 0)

                m_dlgLocZone.SetDocNode(oDocNode, True, reference)

                m_ZoneViewer.ShowXDoc(xdoc, True, reference)

                ' if the index is not 0 the enable the prev button (-> index > 0)
                ' if the index is not the last one the enable the next button (-> index < ListCount-1)
                m_ZoneViewer.SetDocProps(Index > 0, Index < (TreeSamples.ListCount - 1), Index)

                ' bring the viewer to the front
                If MakeVisible Then
                    m_ZoneViewer.Show()
                End If

                ' Insert is re-evaluated because the viewer may now be showing a sample instead of
                ' the host document.
                DocChanged()

            Else

                m_ZoneViewer.Clear()

            End If
        End If
    End Sub

    Private Sub DocChanged()

        ' Insert is enabled only when the viewer is not showing a sample and the host document
        ' exists and is not protected. With no viewer, the button is left unchanged.
        If m_ZoneViewer IsNot Nothing Then
            If m_ZoneViewer.IsSample Then
                btnInsert.Enabled = False
            Else
                If (Not m_XDoc Is Nothing) AndAlso Not m_XDoc.IsProtected Then
                    btnInsert.Enabled = True
                Else
                    btnInsert.Enabled = False
                End If
            End If
        End If

    End Sub

    Public Sub DisplaySample(ByVal IsSample As Boolean, ByVal Position As Integer)

        If IsSample Then
            ' The requested position is clamped to the last row; for example, position 7 with five
            ' rows selects row 4.
            Dim Index As Integer = Math.Min(Position, TreeSamples.ListCount - 1)
            TreeSamples.ListIndex = Index
            TreeSamples.Selected(Index) = True
            TreeSamples_ShowSample(Index, False)
        End If

        DocChanged()

    End Sub

    Public Sub PrevDocPressed()

        ' These step through the list for the viewer's previous and next buttons and do nothing at
        ' either end, which matches the flags passed to SetDocProps.
        If TreeSamples.ListIndex > 0 Then
            TreeSamples.ListIndex -= 1
            TreeSamples.Selected(TreeSamples.ListIndex) = True
            TreeSamples_ShowSample(TreeSamples.ListIndex, False)
        End If

    End Sub

    Public Sub NextDocPressed()
        If TreeSamples.ListIndex < TreeSamples.ListCount - 1 Then
            TreeSamples.ListIndex += 1
            TreeSamples.Selected(TreeSamples.ListIndex) = True
            TreeSamples_ShowSample(TreeSamples.ListIndex, False)
        End If
    End Sub

    Private Sub GenerateFO()
        Dim iPage As Integer
        Dim oXDoc0 As CscXDocument
        Dim oXDoc1 As CscXDocument
        Dim progressDialog As dlgProgress
        Dim totalPageNumber As Integer
        Dim totalSteps As Integer

        oXDoc0 = New CscXDocument
        oXDoc1 = New CscXDocument

        ' At least five samples are required, because OCR and field detection read rows 0 through
        ' 4.
        If TreeSamples.ListCount < 5 Then
            MessageBox.Show(My.Resources.ctlGeneral_lng.FivePagesNeeded, AppTitle)
            Exit Sub
        End If


        Cursor = Cursors.WaitCursor

        progressDialog = New dlgProgress
        m_dlgLocZone.AddOwnedForm(progressDialog)
        Try
            oXDoc0 = GetDecryptXDoc(TreeSamples.ItemDataString(0))
            ' The reference sample's page count sets how many per-page definitions are attempted.
            totalPageNumber = oXDoc0.CDoc.Pages.Count
            ' 5(OCR for five pages) + 1(for each page) + 1(for the last page)
            totalSteps = 5 + totalPageNumber + 1
            progressDialog.Init(My.Resources.ctlGeneral_lng.ProgressDialogTitle, My.Resources.ctlGeneral_lng.ProgressDialogStep, totalSteps)
            progressDialog.Show()
            progressDialog.Refresh()

            For iPage = 0 To 4
                progressDialog.Progress(iPage + 1, _
                    String.Format(My.Resources.ctlGeneral_lng.OcrOnSample, iPage + 1), False)
                oXDoc1 = GetDecryptXDoc(TreeSamples.ItemDataString(iPage))
                m_dlgLocZone.CheckXDocForOCR(oXDoc1)
            Next iPage

            ' The loop stops at the first page where some sample lacks that page, so no files are
            ' made for later pages. The last-page definition is still built afterwards.
            For iPage = 0 To totalPageNumber - 1
                progressDialog.Progress(5 + iPage + 1, String.Format(My.Resources.ctlGeneral_lng.SegmentationOnPage, (iPage + 1)), False)
                If Not GenerateFO(oXDoc0, iPage) Then
                    Exit For
                End If
            Next iPage

            progressDialog.Progress(5 + totalPageNumber + 1, My.Resources.ctlGeneral_lng.SegmentationOnLastPage, False)
            GenerateFO(oXDoc0, -1)

            CheckSeg()

            progressDialog.Progress(totalSteps, "", True)
            progressDialog.Hide()

        Catch ex As Exception

            ' After an error, the cleanup below still runs, and the background removal is saved
            ' whether or not generation succeeded.
            MessageBox.Show(My.Resources.ctlGeneral_lng.ErrorInGenerateFO & ex.Message, AppTitle)

        End Try

        m_dlgLocZone.RemoveOwnedForm(progressDialog)
        progressDialog.Dispose()

        ' save the new background removal
        m_dlgLocZone.SaveBackgroundRemoval()

        Cursor = Cursors.Default

    End Sub

    Private Function GenerateFO(ByVal referenceXDocument As CscXDocument, ByVal metaPageIndex As Integer) As Boolean
        Dim oAutoRegistration As Galtarix.Cascade.Forms.CscAutoRegistration
        Dim preprocessing As Galtarix.Cascade.AutoFormsPreProc.CscAutoFormsPreprocessing
        Dim fieldDetection As Galtarix.Cascade.Forms.CscFieldDetection
        Dim formDef As MpsFormDef
        Dim szFilename As String
        Dim OldCursor As Cursor
        Dim ocrPageIndex As Integer

        oAutoRegistration = New Galtarix.Cascade.Forms.CscAutoRegistration
        preprocessing = New Galtarix.Cascade.AutoFormsPreProc.CscAutoFormsPreprocessing
        fieldDetection = New Galtarix.Cascade.Forms.CscFieldDetection
        formDef = New MpsFormDef
        OldCursor = Cursor
        Cursor = Cursors.WaitCursor

        ' CheckSeg looks for Seg_0.mfd and Seg_Last.mfd, so these names depend on what
        ' PageToString returns for page 0 and for -1.
        szFilename = m_dlgLocZone.PageToString(metaPageIndex)
        ' Transform from metapage to page index
        ocrPageIndex = m_dlgLocZone.PageToInt(referenceXDocument, metaPageIndex)

        ' - - - - - - - - - -  Create FO - - - - - - - - - - - - - 
        If metaPageIndex <> -1 Then
            ' For a normal page, all five samples use the same page index. If any of samples 1–4
            ' is shorter, the function returns False before detection, so no file is saved and the
            ' cursor is restored.
            fieldDetection.OCRPageIndex = ocrPageIndex
            For i As Integer = 0 To 4
                If i = 0 Then
                    ' the first page is the reference page that is used to detect the zones
                    fieldDetection.SetReferenceImage( _
                                    referenceXDocument.CDoc.Pages.ItemByIndex(ocrPageIndex).GetBitonalImage(m_Project.ColorConversion), _
                                    TreeSamples.ItemDataString(0))
                Else
                    ' the other pages are used for rotation and reject detection
                    Dim xdocument As New CscXDocument
                    xdocument = GetDecryptXDoc(TreeSamples.ItemDataString(i))
                    If ocrPageIndex >= xdocument.CDoc.Pages.Count Then
                        Cursor = OldCursor
                        Return False
                    End If
                    fieldDetection.AddSampleImage( _
                                    xdocument.CDoc.Pages.ItemByIndex(ocrPageIndex).GetBitonalImage(m_Project.ColorConversion), _
                                    TreeSamples.ItemDataString(i))
                End If
            Next i
        Else
            ' For the last-page definition (-1), each sample uses its own final page, so samples
            ' of different lengths line up on their last page. A sample with no pages aborts with
            ' a message.
            fieldDetection.OCRPageIndex = 0
            For i As Integer = 0 To 4
                Dim xdoc As New CscXDocument
                xdoc = GetDecryptXDoc(TreeSamples.ItemDataString(i))
                If xdoc.CDoc.Pages.Count = 0 Then
                    Cursor = OldCursor
                    MessageBox.Show(My.Resources.ctlGeneral_lng.DocHasNoPages, AppTitle)
                    Return False
                End If
                If i = 0 Then
                    ' the first page is the reference page that is used to detect the zones
                    fieldDetection.SetReferenceImage(
                        xdoc.CDoc.Pages.ItemByIndex(xdoc.Pages.Count - 1).GetBitonalImage(m_Project.ColorConversion), TreeSamples.ItemDataString(0))
                Else
                    ' the other pages are used for rotation and reject detection
                    fieldDetection.AddSampleImage(
                        xdoc.CDoc.Pages.ItemByIndex(xdoc.Pages.Count - 1).GetBitonalImage(m_Project.ColorConversion), TreeSamples.ItemDataString(i))
                End If
            Next i
        End If
        ' Detected fields seed the preprocessing step attached to the form definition.
        ' Registration uses the reference sample's page as its template, with both the AutoForms
        ' and OCR algorithms enabled.
        fieldDetection.DetectFields()

        preprocessing.InitializeFromFieldDetection(fieldDetection)
        formDef.Preprocessing.AddPrepMethod(preprocessing)

        oAutoRegistration.SetModes(cscAutoRegistrationAlgorithm.camAutoFormsAlgorithm Or cscAutoRegistrationAlgorithm.camOCRAlgorithm)
        oAutoRegistration.AddTemplateImage(referenceXDocument.CDoc.Pages.ItemByIndex(ocrPageIndex).GetBitonalImage(m_Project.ColorConversion))
        oAutoRegistration.CreateProfile()

        formDef.Registration.InitializeFromAutoRegistration(oAutoRegistration)

        ' Save Formdefinition
        formDef.FileName = m_dlgLocZone.GetSamplePath(m_Class) & "\Seg_" & szFilename & ".mfd"
        formDef.Save()
        Cursor = OldCursor

        Return True
    End Function


    Private Sub OnXDocument_LoadProtectedXDoc(ByRef cscDecryptionToken As Galtarix.Cascade.XDoc.CscDecryptionToken)
        ' Passes the decryption token of a protected document to the unlock routine.
        Galtarix.Transformation.UnlockEncryptionKey.AuthorizeAndUnlock(cscDecryptionToken)
    End Sub

    ''' <summary>
    ''' Returns True only when there are five or more samples and both Seg_0.mfd and Seg_Last.mfd
    ''' exist; intermediate page files are not checked. As a side effect it updates the status
    ''' label.
    ''' </summary>
    Private Function CheckSeg() As Boolean
        Dim result As Boolean
        Dim szPath As String

        result = True

        ' check if we have five samples
        If TreeSamples.ListCount < 5 Then
            result = False
        Else
            ' check if at least the first and the last segmentation exist
            szPath = m_dlgLocZone.GetSamplePath(m_Class)
            If Not System.IO.File.Exists(szPath & "\Seg_0.mfd") Then
                result = False
            ElseIf Not System.IO.File.Exists(szPath & "\Seg_Last.mfd") Then
                result = False
            End If
        End If

        If result Then
            lblBRStatus.Text = My.Resources.ctlGeneral_lng.InfoAvailable
        Else
            lblBRStatus.Text = My.Resources.ctlGeneral_lng.InfoNotAvailable
        End If

        CheckSeg = result

    End Function

    ''' <summary>
    ''' Deletes Seg_0 through Seg_(n−1), where n is sample 0's page count, plus Seg_Last. A failed
    ''' delete of any single file is ignored so the rest are still attempted. Page files beyond
    ''' sample 0's page count are not removed.
    ''' </summary>
    Private Sub EraseSeg()

        Dim firstXDoc As CscXDocument
        Dim pageCount As Integer
        Dim iPage As Integer
        Dim strPath As String

        firstXDoc = New CscXDocument
        firstXDoc = GetDecryptXDoc(TreeSamples.ItemDataString(0))
        pageCount = firstXDoc.CDoc.Pages.Count

        ' delete all formdef for each page
        strPath = m_dlgLocZone.GetSamplePath(m_Class)
        For iPage = 0 To pageCount - 1
            Try
                System.IO.File.Delete(strPath & "\Seg_" & iPage.ToString & ".mfd")
            Catch ex As Exception
            End Try
        Next
        ' delete the last segmentation
        Try
            System.IO.File.Delete(strPath & "\Seg_Last.mfd")
        Catch ex As Exception
        End Try

        lblBRStatus.Text = My.Resources.ctlGeneral_lng.InfoNotAvailable

    End Sub

End Class
