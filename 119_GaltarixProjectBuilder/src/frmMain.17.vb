' Validates the current batch document, separates document pages, classifies rich text by content
' and colors it per class, shows classification results, and adds dropped XDocuments to the
' extraction training set. Several members share form state: the class color array m_Cols must be
' built by InitColors before any class id indexes it, and both text-classify routines call
' InitColors first. ClassifyText is the common step that turns a piece of text into a class id or
' 0. DropFileToExtractionLearnset sets m_ActiveTrainingClass before each file and clears it after,
' because AddCurrentDocumentToTrainingSet reads it.
Imports Galtarix.Cascade
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports ImgDoc = Galtarix.Cascade.Image.ImgDoc
Imports ImgPage = Galtarix.Cascade.Image.ImgPage

Imports Galtarix.Memphis.Forms       'our Memphis DLL
Imports Galtarix.Memphis.TreeGrid    'used for treegrid (object tree) control
Imports Galtarix.Memphis.WinUtil

Imports Galtarix.Shared
Imports Galtarix.Shared.HelperStrings
Imports Galtarix.Mailroom.Common
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Mailroom.Shared

Imports Galtarix.ProjectBuilder.AddProjects
Imports Galtarix.ProjectBuilder.ApplicationIntegration


Imports Galtarix.ProjectExtension
Imports Galtarix.Licensing
Imports Galtarix.OEM
Imports Galtarix.Locator


Imports Galtarix.Validation
Imports Galtarix.Validation.Design

Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinListView

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication, Galtarix.Locator.IApplicationWindow, IDisable

#Region " Form Properties "

#End Region

    ''' <summary>
    ''' The work runs only when the batch view's XDocument reports that ValidateAllPerformed is not
    ''' yet set. Otherwise nothing is touched.
    ''' </summary>
    Private Sub CheckValidateAll()

        '*-------------------------------------------------*
        '*- Function: CheckValidateAll
        '*- Purpose: Check if the document has changed
        '*- since the last validation. If yes, the document
        '*- will be validated for all classes.
        '*-------------------------------------------------*
        If Not CType(CtlFileLists.BatchView.XDocInfo, ICscXDocInfo).XDocument.ValidateAllPerformed Then

            Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
            Dim nFolderOldLevel As UInt32
            Dim oXFolder As Galtarix.Cascade.XDoc.CscXFolder

            ' current file might be in a folder - check the parent folder
            ' we do this because if we don't, it may take forever to set the
            ' new modified stamp on every file in the folder if it has been validated
            oXDoc = CtlFileLists.BatchView.XDocInfo.XDocument
            ' When the document sits in a folder, the permissions of its root folder are changed
            ' instead of those of the document itself, and the Finally block below restores the
            ' same object.
            oXFolder = HelperFunctions.GetRootFolder(oXDoc)

            If Not oXFolder Is Nothing Then
                ' The current level is saved before it is set to 0, so the Finally block can put
                ' back exactly this value even if ValidateAll throws.
                nFolderOldLevel = oXFolder.GetFolderAccessPermissions()
                oXFolder.SetFolderAccessPermissions(0)
            Else
                nFolderOldLevel = oXDoc.GetFolderAccessPermissions()
                oXDoc.SetFolderAccessPermissions(0)
            End If

            Try
                ' Validation is skipped when the document has no extraction class name. It is also
                ' skipped when ClassByName finds no class with that name.
                If Not oXDoc.ExtractionClass Is Nothing AndAlso oXDoc.ExtractionClass <> "" Then

                    Dim oClass As CscClass
                    oClass = m_Project.ClassByName(oXDoc.ExtractionClass)

                    If Not oClass Is Nothing Then
                        oClass.ValidateAll(oXDoc)
                    End If
                End If

            Catch ex As Exception
                Throw

            Finally

                ' The branch order matches the one above: the folder is restored if one was found,
                ' otherwise the document.
                If Not oXFolder Is Nothing Then
                    oXFolder.SetFolderAccessPermissions(nFolderOldLevel)

                ElseIf Not oXDoc Is Nothing Then
                    oXDoc.SetFolderAccessPermissions(nFolderOldLevel)
                End If

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Returns the node's "XDoc" representation, or Nothing when there is no project or no such
    ''' representation. With bSeparate set, page separation runs first; a failure is reported in a
    ''' message box, but the XDoc is still returned.
    ''' </summary>
    Public Function DocSep(ByRef pDocNode As CscDocNode, ByVal bSeparate As Boolean) As Galtarix.Cascade.XDoc.CscXDocument
        Dim DocNode As Galtarix.Cascade.Project.CscXDocNode

        If m_Project Is Nothing Then Return Nothing

        ' from pDocNode, get the XDoc node (stored in DocNode.XDoc)
        DocNode = pDocNode.GetRepresentation("XDoc")
        If Not DocNode Is Nothing Then
            DocSep = DocNode.XDoc
            If bSeparate Then
                ' If the representation holds no XDoc while bSeparate is True, execution falls
                ' through to End Function and the result is Nothing.
                If Not DocSep Is Nothing Then
                    Try
                        m_Project.SeparatePages(DocSep)
                    Catch ex As System.Exception
                        MessageBox.Show(FrmMainResources.frmMain_lng.ERROR_SepFailed & ex.Message, m_IOEM.MsgBoxTitle)
                    End Try
                    ' Images are unloaded after both a successful and a failed separation, since
                    ' the exception is caught above.
                    DocSep.CDoc.UnloadImages()
                    Return DocSep
                End If

            Else    'if bSeparate = false, return the XDoc
                Return DocSep
            End If
        End If

    End Function

    Private Sub InitColors()
        '*-------------------------------------------------*
        '*- Function: InitColors
        '*- Purpose: Initializes the colors for represent-
        '*- ing the different classes
        '*-------------------------------------------------*
        ' Initialize max possible needed number of colors.
        If m_bColorsInitialized AndAlso UBound(m_Cols) = Project.MaxClassId + 1 Then Return

        ' The upper bound is at least 16 and at least MaxClassId+1, so every class id from 1 to
        ' MaxClassId can index the array. For example, MaxClassId 40 gives indices 0 to 41. Index
        ' 0 stays unset because class id 0 means unclassified, and callers only color ids above 0.
        ReDim m_Cols(Math.Max(16, m_Project.MaxClassId + 1))

        ' Colors for Docsepp
        m_Cols(1) = ColorTranslator.FromOle(RGB(255, 0, 0))
        m_Cols(2) = ColorTranslator.FromOle(RGB(255, 0, 255))
        m_Cols(3) = ColorTranslator.FromOle(RGB(0, 255, 0))
        m_Cols(4) = ColorTranslator.FromOle(RGB(0, 0, 255))
        m_Cols(5) = ColorTranslator.FromOle(RGB(0, 255, 255))
        m_Cols(6) = ColorTranslator.FromOle(RGB(255, 255, 0))
        ' From here on the colors are given as raw OLE integers, the same format RGB() returns,
        ' which ColorTranslator.FromOle converts.
        m_Cols(7) = ColorTranslator.FromOle(&H800000)
        m_Cols(8) = ColorTranslator.FromOle(&H804000)
        m_Cols(9) = ColorTranslator.FromOle(&H806000)
        m_Cols(10) = ColorTranslator.FromOle(&H808000)

        ' initialize random colors for remaining classes
        For i As Integer = 11 To UBound(m_Cols)
            ' Each channel is 80 plus up to 128 from Rnd, so roughly 80 to 208, which avoids very
            ' dark and very bright tones. The colors differ from run to run depending on the
            ' random state.
            m_Cols(i) = ColorTranslator.FromOle(RGB(128 * Rnd() + 80, 128 * Rnd() + 80, 128 * Rnd() + 80))
        Next

        ' The flag is set only after the whole array is filled, so the early return above never
        ' sees a half-built palette.
        m_bColorsInitialized = True

    End Sub

#Region " Classification and Highlighting "

    ''' <summary>
    ''' Scans the text one character at a time. When a character lies on a later line than the
    ''' previous one, it treats that point as a paragraph boundary if the new line starts with a
    ''' space or tab, or if a blank line was skipped. The text from Start1 to that point is
    ''' classified, counted per class and colored. Returns the most frequent class id, or 0 when no
    ''' single class leads.
    ''' </summary>
    Private Function DoParagraphClassify(ByVal RichTextBox As RichTextBox, ByVal ShowMsgBox As Boolean, _
	                    ByVal MinConf As Double, ByVal MinDist As Double) As Integer

        '*-------------------------------------------------*
        '*- Function: DoParagraphClassify
        '*- Purpose: Classifies and colors selected text
        '*-------------------------------------------------*

        MinConf = 0.1
        ' ClassifyText is called with a fixed 0.1 confidence and 0.02 distance here, whatever
        ' values the caller passes in.
        MinDist = 0.02
        Dim Start1 As Integer
        Dim ClassId As Integer
        Dim NumCharsTotal As Integer
        Dim LineStart As Integer
        Dim LineIndex, BestClassId, OptClassId As Integer, BestConf, OptConf As Integer
        Dim ClassIds() As Integer
        Dim CharIndex As Integer
        Dim tmpStr As String

        Start1 = 0
        LineStart = RichTextBox.GetLineFromCharIndex(Start1)

        NumCharsTotal = Len(RichTextBox.Text)

        InitColors() 'create or retrieve class colors

        ' Counts are indexed by class id. Slot 0 collects paragraphs that ClassifyText rejected,
        ' and the ranking loop below starts at 1, so rejected paragraphs never win.
        ReDim ClassIds(m_Project.MaxClassId) 'remember classes of paragraphs

        For CharIndex = 1 To NumCharsTotal - 1
            If RichTextBox.GetLineFromCharIndex(CharIndex) > LineStart Then
                CharIndex = CharIndex + 1

                'new paragraph starts here or multiple empty lines => change color

                If Mid(RichTextBox.Text, CharIndex, 1) = " " Or _
                 Mid(RichTextBox.Text, CharIndex, 1) = vbTab Or _
                 RichTextBox.GetLineFromCharIndex(CharIndex) > LineStart + 1 Then

                    ' Selecting the range is what makes both SelectedText and the following
                    ' SelectionColor apply to exactly this paragraph.
                    RichTextBox.SelectionStart = Start1
                    RichTextBox.SelectionLength = CharIndex - Start1
                    tmpStr = RichTextBox.SelectedText
                    ClassId = ClassifyText(tmpStr, MinConf, MinDist)
                    ClassIds(ClassId) = ClassIds(ClassId) + 1
                    If ClassId > 0 Then
                        RichTextBox.SelectionColor = m_Cols(ClassId) 'change color
                    End If
                    Start1 = CharIndex

                End If
                ' LineStart follows the line of the current character, so each line change is
                ' detected only once.
                LineStart = RichTextBox.GetLineFromCharIndex(CharIndex)

            End If
        Next

        '------------------------------
        ' the following code determines the best two classes based on the counts
        '------------------------------
        BestConf = 0
        ' Keeps the top two counts in a single pass: a new maximum pushes the previous best down
        ' to second place. Example: counts 2, 5, 3 for classes 1 to 3 end with best class 2 (5)
        ' and second class 3 (3), since 3 beats the demoted 2.
        OptConf = 0
        For LineIndex = 1 To UBound(ClassIds)
            If ClassIds(LineIndex) > BestConf Then
                OptConf = BestConf
                OptClassId = BestClassId
                BestConf = ClassIds(LineIndex)
                BestClassId = LineIndex
            ElseIf ClassIds(LineIndex) > OptConf Then
                OptConf = ClassIds(LineIndex)
                OptClassId = LineIndex
            End If
        Next

        If ShowMsgBox Then
            ' A second-best class exists only if some other class had a non-zero count, so the
            ' message names two classes, one class, or none.
            If OptClassId > 0 Then

                MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.MESSAGE_2BestClasses, m_Project.ClassByID(BestClassId).Name, BestConf, m_Project.ClassByID(OptClassId).Name, OptConf), m_IOEM.MsgBoxTitle)

            ElseIf BestClassId > 0 Then
                MessageBox.Show(String.Format(FrmMainResources.frmMain_lng.MESSAGE_1BestClass, m_Project.ClassByID(BestClassId).Name, BestConf), m_IOEM.MsgBoxTitle)
            Else
                MessageBox.Show(FrmMainResources.frmMain_lng.MESSAGE_0BestClasses, m_IOEM.MsgBoxTitle) 'no classification
            End If
        End If

        'reset color
        RichTextBox.SelectionStart = 0
        ' With a zero-length selection, setting the color changes only the color of newly typed
        ' text; the ranges colored above keep their colors.
        RichTextBox.SelectionLength = 0
        RichTextBox.SelectionColor = Color.Black

        ' When no paragraph was classified, both counts are 0, so 0 is returned as well.
        If BestConf > OptConf Then
            Return BestClassId ' If both counts are the same then we return 0 from this function.
        Else
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Groups consecutive lines into blocks of more than 40 characters and classifies each block
    ''' using the project's content confidence with a distance of 0. It colors each recognized block
    ''' and writes its class id into ClassIds for every line it covers. Lines not in a recognized
    ''' block stay 0.
    ''' </summary>
    Private Sub DoLinesClassify(ByVal RichTextBox As RichTextBox, ByRef ClassIds() As Integer)

        '*-------------------------------------------------*
        '*- Function: DoLinesClassify
        '*- Purpose: Classifies and colors selected text
        '*-------------------------------------------------*
        Dim Start1 As Integer
        Dim ClassId As Integer
        Dim NumCharsTotal As Integer
        Dim LineStart As Integer
        Dim j As Integer
        Dim CharIndex As Integer
        Dim tmpStr As String
        Dim MinChars As Integer = 40
        Dim MinConf As Double
        Dim MinDist As Double

        MinConf = m_Project.MinContentConfidence
        MinDist = 0

        Start1 = 0
        LineStart = RichTextBox.GetLineFromCharIndex(Start1)

        NumCharsTotal = Len(RichTextBox.Text)

        InitColors()

        'determine how many lines we need to remember
        ReDim ClassIds(RichTextBox.GetLineFromCharIndex(NumCharsTotal) + 1)

        For CharIndex = 1 To NumCharsTotal - 1
            If RichTextBox.GetLineFromCharIndex(CharIndex) > LineStart Then
                ' Short lines are not classified alone. Start1 stays put, so for example three
                ' lines of about 15 characters are joined and classified once the running length
                ' passes 40.
                If CharIndex - Start1 > MinChars Then

                    RichTextBox.SelectionStart = Start1
                    RichTextBox.SelectionLength = CharIndex - Start1
                    tmpStr = RichTextBox.SelectedText
                    ClassId = ClassifyText(tmpStr, MinConf, MinDist)
                    'classified text is colored
                    If ClassId > 0 Then
                        RichTextBox.SelectionColor = m_Cols(ClassId)

                        ' Marks every line from the start of the block up to the line of the last
                        ' character before the boundary.
                        For j = RichTextBox.GetLineFromCharIndex(Start1) To _
                                RichTextBox.GetLineFromCharIndex(CharIndex - 1)
                            ' A line index outside the array is swallowed here, so the loop simply
                            ' goes on with the next line.
                            Try
                                ClassIds(j) = ClassId

                            Catch ex As System.Exception
                                'no action required
                            End Try
                        Next

                    End If
                    ' Start1 moves after every block that was long enough, whether or not a class
                    ' was found, so rejected text is not added to the next block.
                    Start1 = CharIndex
                End If
                LineStart = RichTextBox.GetLineFromCharIndex(CharIndex)
            End If
        Next

        'reset color
        RichTextBox.SelectionStart = 0
        RichTextBox.SelectionLength = 0
        RichTextBox.SelectionColor = Color.Black

    End Sub

    ''' <summary>
    ''' Wraps the text in a temporary node with a single text representation and classifies it with
    ''' the project. It reads the result stored under ClsResultRepTag and returns the best class id
    ''' only when both thresholds pass; otherwise it returns 0.
    ''' </summary>
    Private Function ClassifyText(ByVal DocText As String, ByVal MinConf As Double, ByVal MinDistance As Double) As Integer
        '*-------------------------------------------------*
        '*- Function: ClassifyText
        '*- Purpose: Uses content classification to
        '*- classify text and compare it with expected
        '*- classification
        '*-------------------------------------------------*
        Dim DocNode As New CscDocNode
        Dim res As CscResult
        Dim Representation As CscTextRepresentation

        Dim conf As Double
        Dim conf2 As Double

        Dim ClassId As Integer = 0 'classid with highest confidence


        'append text to node for classification
        Representation = New CscTextRepresentation
        CType(Representation, ICscTextRepresentation).Text = DocText
        DocNode.Representations.Append(Representation) 'add this rep 

        'classify the node
        m_Project.ClassifyNode(DocNode, Nothing, False)

        res = DocNode.GetResult(m_Project.ClsResultRepTag)

        If res Is Nothing Then
            Return ClassId 'no classification occured
        End If

        'get highest and second highest confidence
        If res.NumberOfConfidences > 0 Then conf = res.BestConfidence(0)
        If res.NumberOfConfidences > 1 Then conf2 = res.BestConfidence(1)

        'check if the classification confidence and distance to second best classification are above threshold
        If conf > MinConf And conf - conf2 > MinDistance Then
            Return res.BestClassId(0)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Classifies the selected text the same way ClassifyText does. It then shows the full node in
    ''' a result window and passes any "CDeb" text highlighting to the document viewer.
    ''' </summary>
    Public Sub OnClassifySelection(ByVal RichTextBox As RichTextBox)

        '*-------------------------------------------------*
        '*- Function: OnClassifySelection
        '*- Purpose: Initiates text classification and 
        '*- displays result in frmResult
        '*-------------------------------------------------*
        Dim SelectedText As String
        Dim DocNode As New CscDocNode
        Dim res As CscResult
        Dim Representation As CscTextRepresentation
        Dim TextHighlighting As CscTextHighlighting

        SelectedText = RichTextBox.SelectedText

        Representation = New CscTextRepresentation

        CType(Representation, ICscTextRepresentation).Text = SelectedText
        DocNode.Representations.Append(Representation) 'add this rep 

        m_Project.ClassifyNode(DocNode, Nothing, False)

        res = DocNode.GetResult(m_Project.ClsResultRepTag)
        ' The result window is created once and reused. Its Closed handler clears m_oResultForm,
        ' so the next call creates a fresh window.
        If m_oResultForm Is Nothing Then
            m_oResultForm = New frmResult
            AddOwnedForm(m_oResultForm)
            m_oResultForm.Show()
        End If

        'display the classification result
        m_oResultForm.DisplayResult(DocNode, m_Project)

        'display the text highlighting
        On Error Resume Next
        ' From here on, errors are ignored. If the representation is missing or cannot be cast,
        ' TextHighlighting stays Nothing and nothing is displayed.
        TextHighlighting = CType(DocNode.GetRepresentation("CDeb"), CscTextHighlighting)
        If Not TextHighlighting Is Nothing Then
            m_DocViewer.DisplayTextHighlighting(TextHighlighting, -1)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' The optimization form needs a content classifier. Without one, a warning is shown and no
    ''' form is opened.
    ''' </summary>
    Public Sub OnOptimizeParams()
        Dim oAutoOpt As frmAutoOpt
        ' We call the optimization form to do the work.

        Dim oTextClassifier As clsViewOptions
        oTextClassifier = GetTextClassifier(False)

        If oTextClassifier Is Nothing Then
            MessageBox.Show(FrmMainResources.frmMain_lng.WARNING_NoContentCls, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If

        oAutoOpt = New frmAutoOpt

        oAutoOpt.DisplayDialog(Me, m_Project, oTextClassifier, "")
    End Sub

    ''' <summary>
    ''' Releases the result window completely, so OnClassifySelection knows to build a new one.
    ''' </summary>
    Private Sub m_oResultForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_oResultForm.Closed
        RemoveOwnedForm(m_oResultForm)
        m_oResultForm.Dispose()
        m_oResultForm = Nothing
    End Sub

    ''' <summary>
    ''' Saves the project to sProjFilename before and after the invoice setup steps, so the file on
    ''' disk also holds the formatter, validation, base class and field changes. Always returns
    ''' True.
    ''' </summary>
    Public Function InternalSetupInvoiceProject(ByVal pPreviousDlg As System.Windows.Forms.Form, ByVal sProjFilename As String, ByVal oInvoiceSettings As clsInvoiceOptions) As Boolean
        m_Project.IsInvoiceProject = True ' Section //Header//Invoice//Activate must be 1

        OnSaveProject(True, sProjFilename)

        modInvoiceTraining.SetupFormatterAndValidation(m_Project, oInvoiceSettings)
        modInvoiceTraining.SetupBaseClassAndFields(m_Project, oInvoiceSettings)

        OnSaveProject(True, sProjFilename)

        If oInvoiceSettings.m_bShowDetails Then
            dlgSetupInvoiceProject.DisplayOptionsDialog(oInvoiceSettings, m_Project, Me)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Processes the names in m_AddToTrainSetFilenames for the class in m_DropClassId. Each .xdc
    ''' file is loaded and either opened in the edit dialog in extraction training mode or added
    ''' directly. Other files only trigger a warning. Afterwards the drop state is reset and the
    ''' views are refreshed.
    ''' </summary>
    Private Sub DropFileToExtractionLearnset(ByVal bAllowFolderBrowsing As Boolean, ByVal bWithoutEditDlg As Boolean)
        Dim sFilename As String
        Dim j As Integer, LastEntry As Integer
        Dim ext As String
        Dim AddSingleFile As Boolean = False
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim EditRes As dlgEditDocument.EditResult
        Dim oClass As CscClass
        Dim bAllowPageBack As Boolean
        Dim bAllowPageNext As Boolean
        Dim bCancelling As Boolean
        Dim status As String

        CtlFieldView.CloseTableDialog()

        If m_Project.ReadOnly Then
            MsgBox(FrmMainResources.frmMain_lng.WARNING_WriteProtected, vbExclamation, m_IOEM.MsgBoxTitle)
            Exit Sub
        End If


        ' Entries 0 to UBound-1 are processed. For example, UBound 3 means the files at indices 0,
        ' 1 and 2.
        LastEntry = UBound(m_AddToTrainSetFilenames)
        Me.Cursor = Cursors.WaitCursor
        If m_oDlgEditDocument Is Nothing Then
            m_oDlgEditDocument = New dlgEditDocument
            AddOwnedForm(m_oDlgEditDocument)
        End If

        oClass = m_Project.ClassByID(m_DropClassId)
        ' Paging back and forth through the file list is offered only when a single file was
        ' dropped.
        If LastEntry > 1 Then
            bAllowFolderBrowsing = False
        End If
        If bAllowFolderBrowsing Then
            ' Back is allowed when the current file is not the first in the list; next is allowed
            ' when it is not the last.
            bAllowPageBack = CtlFileLists.GetFileListIndex() > 0
            bAllowPageNext = CtlFileLists.GetFileListIndex() < CtlFileLists.GetFileListCount() - 1
        Else
            bAllowPageBack = False
            bAllowPageNext = False
        End If
        For j = 0 To LastEntry - 1
            sFilename = m_AddToTrainSetFilenames(j)
            DisplayFilename(sFilename)
            status = FrmMainResources.frmMain_lng.TOOLTIP_AddFilesToTrainingset
            DisplayStatusMessage(status)
            ext = LCase(New System.IO.FileInfo(sFilename).Extension)
            ' The extension is lowercased, so ".XDC" is accepted as well.
            If ext = ".xdc" Then
                oXDoc = New Galtarix.Cascade.XDoc.CscXDocument
                oXDoc.Load(sFilename)

                ' AddCurrentDocumentToTrainingSet reads this class, so it must be set before the
                ' call and is cleared again after each file.
                m_ActiveTrainingClass = oClass

                If Not bWithoutEditDlg Then

                    EditRes = m_oDlgEditDocument.StartEditDocument(m_Project, oClass, Nothing, New XDocDocument(oXDoc), False, _
                                          Me, EVENTINFO_TRAINING, dlgEditDocument.EditMode.AddExtractionTraining, _
                                          DocumentType.TrainDocument, DocumentSource.None, _
                                          bAllowPageBack, bAllowPageNext, False, True, "")

                    ' If the user selects the CANCEL button during a multipage training session,
                    ' asks the user if he wishes to terminate the process.
                    If (EditRes = dlgEditDocument.EditResult.Canceled) AndAlso (j < LastEntry - 1) AndAlso _
                        (MsgBox(FrmMainResources.frmMain_lng.MESSAGE_CancelDocTraining, vbQuestion Or MsgBoxStyle.YesNo, _
                         oIApplication.MsgBoxTitle) = MsgBoxResult.Yes) Then
                        Exit For     ' the user wants to cancel training
                    End If
                Else
                    ' bCancelling becomes True only when the user answers Cancel to the
                    ' invalid-document prompt, and that ends the whole drop.
                    AddCurrentDocumentToTrainingSet(oXDoc, eDocumentSource.None, bCancelling)
                    If bCancelling Then
                        Exit For
                    End If

                End If
                m_ActiveTrainingClass = Nothing
            Else
                ' The non-xdc warning is shown at most once per drop, however many such files
                ' there are.
                If Not AddSingleFile Then
                    AddSingleFile = True
                    MsgBox(FrmMainResources.frmMain_lng.WARNING_TrainXDCOnly, vbInformation, oIApplication.MsgBoxTitle)
                End If
            End If
        Next
        status = FrmMainResources.frmMain_lng.STATUS_Ready
        DisplayStatusMessage(status)
        DisplayFilename("")

        ' Resetting the class id and the filename array to a single empty slot makes the next drop
        ' start from scratch.
        m_DropClassId = 0
        ReDim m_AddToTrainSetFilenames(0)
        ' The sample document count is updated only in invoice mode; the training folder and
        ' viewer are refreshed in every mode.
        If m_ApplicationMode = ApplicationMode.AppModeInvoice Then
            UpdateSampleDocCount()
        End If
        CtlFileLists.UpdateCurrentExtractionTrainingFolder()
        m_ViewerControl.ShowDocNode(CtlFileLists.DocNode, False)
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Checks the document's fields against the active training class, sets up its subfields and
    ''' validates it. For an invalid document the user decides: Yes continues, No skips this
    ''' document, and Cancel skips it and sets bCancel. A document that passes is copied to the
    ''' training set, the copy is trained, and the project is marked modified.
    ''' </summary>
    Private Sub AddCurrentDocumentToTrainingSet(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal DocSource As eDocumentSource, _
                                                ByRef bCancel As Boolean)

        Dim sReason As String = ""
        Dim bValid As Boolean
        Dim NodeResult As System.Windows.Forms.DialogResult
        Dim vResult As String
        Dim NewXDoc As Galtarix.Cascade.XDoc.CscXDocument


        ' A missing document returns at once and leaves bCancel unchanged.
        If oXDoc Is Nothing Then
            Exit Sub
        End If

        ' TR actual 12708
        If Not CheckFieldsOfClass(oXDoc, m_ActiveTrainingClass) Then
            ' On missing fields the document is skipped and bCancel is left unchanged, so a
            ' calling loop goes on with the next file.
            Dim sMsg As String
            sMsg = FrmMainResources.frmMain_lng.ERROR_MissingFieldsInXDoc
            MessageBox.Show(sMsg, MsgBoxTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' - store the subfields with correct names
        modOnlineTraining.SetupTrainingSubfields(oXDoc, m_ActiveTrainingClass)

        bValid = modExtrTrainSet.ValidateSingleDocument(oXDoc, m_ActiveTrainingClass, sReason)

        If Not bValid Then
            vResult = String.Format(FrmMainResources.frmMain_lng.WARNING_InvalidTrainingDoc, sReason)
            ' bCancel is assigned only in this branch; a valid document leaves the caller's value
            ' as it was.
            bCancel = False
            NodeResult = MessageBox.Show(vResult, MsgBoxTitle, System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Information)
            ' Only an explicit Yes lets an invalid document into the training set; No and closing
            ' the dialog both skip it.
            If NodeResult <> Windows.Forms.DialogResult.Yes Then
                If NodeResult = Windows.Forms.DialogResult.Cancel Then bCancel = True
                Exit Sub
            End If
        End If

        ' copy it to the training set
        vResult = modInvoiceTraining.CopyToTrainingSet(oXDoc, m_ActiveTrainingClass, m_Project)

        'now retrain the XDoc
        NewXDoc = New Galtarix.Cascade.XDoc.CscXDocument
        ' The value returned by CopyToTrainingSet is used as the path of the copy, so training
        ' runs on the stored copy, not on the document object that was passed in.
        NewXDoc.Load(vResult)
        modExtrTrainSet.TrainSingleDocument(NewXDoc, m_ActiveTrainingClass)
        ProjectModified()

    End Sub

End Class
