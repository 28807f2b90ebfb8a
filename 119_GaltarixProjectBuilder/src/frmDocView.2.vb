' Manages the document viewer form's navigation state, toolbar enabling, text display, rotation,
' text saving and classifier highlighting. DisplayTextFile reads a file through
' CscTextRepresentation and loads it with SetText, and keeps the file's encoding and name;
' SaveText later uses both to write the edited text back. SetText and SetTextFromXDocPage both
' clear the modified flag, reset the tooltip mode and shrink the per-line class id array, and they
' hold m_bOnSetText True only while they replace the text. Rotation works on the viewer's image
' file when no XDoc is loaded, and otherwise runs a RotatePage command on the current XDoc page.
' DisplayTextHighlighting recolours the rich text box from a CscTextHighlighting, scaling colour
' by relevance.
#Region "Option Statements"

Option Strict On
Option Explicit On

#End Region

#Region "Imports statements"

Imports System
Imports System.Resources
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports System.Windows.Forms

Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Extensions.Image
Imports Galtarix.Cascade.Extensions.XDoc
Imports Galtarix.Mailroom.BatchEditing
Imports Galtarix.Shared
Imports Galtarix.Shared.WPF
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

Imports Galtarix.Cascade.Stat
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.ProjectExtension
Imports Galtarix.Locator

Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.Transformation.Shared


Imports Galtarix.Memphis.Viewer

#End Region

Partial Public Class frmDocView
	Inherits Form
	Implements Galtarix.Locator.IDocumentViewer
	Implements Galtarix.Locator.IDocumentViewerProperties
	Implements Galtarix.Locator.IViewerControl

    ''' <summary>
    ''' The host subscribes to these events to do the actual classification, processing and saving;
    ''' of them, only OnSaveCurrentDocument is raised in the code shown here, by SaveText.
    ''' </summary>
    Public Event OnClassifySelection As OnClassifySelectionEventHandler
    Public Event OnClassifyLines As OnClassifyLinesEventHandler
	Public Event OnClassifyParagraphs As OnClassifyParagraphsEventHandler
	Public Event OnProcessCurrentDocument As OnProcessCurrentDocumentEventHandler
    Public Event OnSaveCurrentDocument As OnSaveCurrentDocumentEventHandler
	Public Event ViewerVisible As ViewerVisibleEventHandler

    Public Delegate Sub OnClassifySelectionEventHandler(ByVal RichTextBox As System.Windows.Forms.RichTextBox)
    ''' <summary>
    ''' ClassIds is ByRef, so a handler can assign a new, differently sized array instead of filling
    ''' the one it receives.
    ''' </summary>
    Public Delegate Sub OnClassifyLinesEventHandler(ByVal RichTextBox As System.Windows.Forms.RichTextBox, ByRef ClassIds() As Integer)
    Public Delegate Sub OnClassifyParagraphsEventHandler(ByVal RichTextBox As System.Windows.Forms.RichTextBox)
    Public Delegate Sub OnProcessCurrentDocumentEventHandler(ByVal bClassify As Boolean, ByVal bExtract As Boolean)
    ''' <summary>
    ''' A handler sets bCancel to True to stop SaveText before the target file is opened, which
    ''' leaves the file unchanged.
    ''' </summary>
    Public Delegate Sub OnSaveCurrentDocumentEventHandler(ByRef bCancel As Boolean)
    Public Delegate Sub ViewerVisibleEventHandler(ByVal bVisible As Boolean)

    Friend WithEvents txtClassName As System.Windows.Forms.TextBox

#Region "Private member variables"

    ''' <summary>
    ''' These bounds are only stored by SetTheBounds; nothing here applies them to the form.
    ''' </summary>
    Private m_Left As Integer
    Private m_Top As Integer
    Private m_Width As Integer
    Private m_Height As Integer

    ''' <summary>
    ''' Setting the locator index through CurrentLocatorIndex resets the alternative and subfield
    ''' indices, so the locator must be set before its alternative.
    ''' </summary>
    Private m_CurrentLocatorIndex As Integer
    Private m_CurrentAlternativeIndex As Integer
    Private m_CurrentAlternativeSubFieldIndex As Integer
    Private m_CurrentFieldIndex As Integer

    Private m_bShowAllAlternatives As Boolean

    Private m_ClassName As String

    ''' <summary>
    ''' Decides through the DocSource setter whether the extract and process tools are enabled.
    ''' </summary>
    Private m_DocSource As modMain.DocViewerSource

    Private m_bEnableSave As Boolean
    Private m_bEnableRotate As Boolean

    ''' <summary>
    ''' Captured by DisplayTextFile and used by SaveText to choose the writer's encoding.
    ''' </summary>
    Private m_TextEncoding As CscTextEncoding
    ''' <summary>
    ''' True only while SetText or SetTextFromXDocPage is replacing the box's text.
    ''' </summary>
    Private m_bOnSetText As Boolean
    Private m_bTextModified As Boolean
    Private m_TextFilename As String

    ''' <summary>
    ''' Each text load resets this to a one-element array, which discards any class ids kept from
    ''' the previous text.
    ''' </summary>
    Private m_ClassIdsByLine() As Integer
    ''' <summary>
    ''' Kept by ActivateButtons so that DisplayTextFile can turn the processing tools back on only
    ''' when processing was last allowed.
    ''' </summary>
    Private m_bCanProcess As Boolean

    Private _project As CscProject

    ''' <summary>
    ''' Reset to TTMNothing whenever new text is loaded.
    ''' </summary>
    Private m_TooltipMode As TooltipMode
#End Region

#Region "private functions"

    ''' <summary>
    ''' Records the flag and also applies it. InternalActivateButtons applies it without recording
    ''' it, so DisplayTextFile can restore the tools without changing the remembered state.
    ''' </summary>
    Friend Sub ActivateButtons(ByVal bEnable As Boolean)
        m_bCanProcess = bEnable
        InternalActivateButtons(bEnable)
    End Sub

    ''' <summary>
    ''' Toggles the three classify tools and the classify, extract and process tools for the current
    ''' document together.
    ''' </summary>
    Private Sub InternalActivateButtons(ByVal bEnable As Boolean)
        Me.UltraToolbarsManager1.Tools("ClassifySelection").SharedProps.Enabled = bEnable
        Me.UltraToolbarsManager1.Tools("ClassifyLines").SharedProps.Enabled = bEnable
        Me.UltraToolbarsManager1.Tools("ClassifyParagraphs").SharedProps.Enabled = bEnable
        Me.UltraToolbarsManager1.Tools("ClassifyCurrentDocument").SharedProps.Enabled = bEnable
        Me.UltraToolbarsManager1.Tools("ExtractCurrentDocument").SharedProps.Enabled = bEnable
        Me.UltraToolbarsManager1.Tools("ProcessCurrentDocument").SharedProps.Enabled = bEnable
    End Sub

#End Region

#Region "Properties"

    Friend ReadOnly Property GetImageMode() As ImageMode
        Get
            Return m_CurrentImageMode
        End Get
    End Property

    ''' <summary>
    ''' Passed to the RotatePage command when an XDoc page is rotated.
    ''' </summary>
    Friend Property Project() As CscProject
        Get
            Return _project
        End Get
        Set(ByVal Value As CscProject)
            _project = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns False for a read-only XDoc. When no XDoc is loaded, it also returns False
    ''' if the viewer's file name ends in "pdf" in any case, for example "Scan.PDF" becomes
    ''' "scan.pdf". Otherwise it returns the stored flag. The setter enables the two rotate tools
    ''' straight from the value, without these checks.
    ''' </summary>
    Friend Property EnableRotate() As Boolean
        Get
            If Not m_CurrentXDoc Is Nothing Then
                If m_CurrentXDoc.CDoc.ReadOnly Then
                    Return False
                End If
            Else
                If MpsViewer1.DocProps.Filename.ToLower().EndsWith("pdf") Then
                    Return False
                End If
            End If

            Return m_bEnableRotate
        End Get
        Set(ByVal Value As Boolean)
            m_bEnableRotate = Value
            UltraToolbarsManager1.Tools("Rotate Left").SharedProps.Enabled = m_bEnableRotate
            UltraToolbarsManager1.Tools("Rotate Right").SharedProps.Enabled = m_bEnableRotate
        End Set
    End Property

    Friend Property EnableSave() As Boolean
        Get
            Return m_bEnableSave
        End Get
        Set(ByVal Value As Boolean)
            m_bEnableSave = Value
            UltraToolbarsManager1.Tools("Save").SharedProps.Enabled = m_bEnableSave
        End Set
    End Property

    ''' <summary>
    ''' The setter passes the flag and the current caption to modHelpers.ShowAskerisk and makes its
    ''' result the new form caption.
    ''' </summary>
    Private Property TextModified() As Boolean
        Get
            Return m_bTextModified
        End Get
        Set(ByVal Value As Boolean)
            m_bTextModified = Value
            Text = modHelpers.ShowAskerisk(m_bTextModified, Text)
        End Set
    End Property

    ''' <summary>
    ''' XFolder and Selection sources enable the extract and process tools, Trainset disables them,
    ''' and any other value leaves them as they were. The classify tools are not touched here.
    ''' </summary>
    Friend Property DocSource() As modMain.DocViewerSource
        Get
            Return m_DocSource
        End Get
        Set(ByVal Value As modMain.DocViewerSource)
            m_DocSource = value
            Select Case m_DocSource
                Case Galtarix.ProjectBuilder.modMain.DocViewerSource.DocViewerFromXFolder
                    Me.UltraToolbarsManager1.Tools("ExtractCurrentDocument").SharedProps.Enabled = True
                    Me.UltraToolbarsManager1.Tools("ProcessCurrentDocument").SharedProps.Enabled = True
                Case Galtarix.ProjectBuilder.modMain.DocViewerSource.DocViewerFromSelection
                    Me.UltraToolbarsManager1.Tools("ExtractCurrentDocument").SharedProps.Enabled = True
                    Me.UltraToolbarsManager1.Tools("ProcessCurrentDocument").SharedProps.Enabled = True
                Case Galtarix.ProjectBuilder.modMain.DocViewerSource.DocViewerFromTrainset
                    Me.UltraToolbarsManager1.Tools("ExtractCurrentDocument").SharedProps.Enabled = False
                    Me.UltraToolbarsManager1.Tools("ProcessCurrentDocument").SharedProps.Enabled = False
            End Select
        End Set
    End Property

#End Region

#Region "IDocumentViewerProperties"

    ''' <summary>
    ''' Stores the four values only; the form's position and size are not changed.
    ''' </summary>
    Public Sub SetTheBounds(ByVal l As Integer, ByVal t As Integer, ByVal w As Integer, ByVal h As Integer)
        m_Left = l
        m_Top = t
        m_Width = w
        m_Height = h
    End Sub

    Public Property HighlightMode() As Galtarix.Locator.eHighlightMode Implements Galtarix.Locator.IDocumentViewer.HighlightMode
        Get
            Return m_HighlightMode
        End Get
        Set(ByVal Value As Galtarix.Locator.eHighlightMode)
            m_HighlightMode = Value
        End Set
    End Property

    Public Property CurrentTableRowIndex() As Integer Implements Galtarix.Locator.IDocumentViewer.CurrentTableRowIndex

    Public Property ContrastedHighlighting() As Boolean Implements Galtarix.Locator.IDocumentViewer.ContrastedHighlighting
        Get
            Return m_ContrastedHighlighting
        End Get
        Set(ByVal Value As Boolean)
            m_ContrastedHighlighting = Value
        End Set
    End Property

    Public Property HighlightKeywords() As Boolean Implements Galtarix.Locator.IDocumentViewer.HighlightKeywords

    ''' <summary>
    ''' Changing the locator sets both alternative indices to -1, so an alternative chosen for the
    ''' previous locator is not carried over.
    ''' </summary>
    Public Property CurrentLocatorIndex() As Integer Implements Galtarix.Locator.IDocumentViewer.CurrentLocatorIndex
        Get
            Return m_CurrentLocatorIndex
        End Get
        Set(ByVal Value As Integer)
            m_CurrentLocatorIndex = Value
            m_CurrentAlternativeIndex = -1
            m_CurrentAlternativeSubFieldIndex = -1
        End Set
    End Property

    Public Property CurrentAlternativeIndex() As Integer Implements Galtarix.Locator.IDocumentViewer.CurrentAlternativeIndex
        Get
            Return m_CurrentAlternativeIndex
        End Get
        Set(ByVal Value As Integer)
            m_CurrentAlternativeIndex = Value
        End Set
    End Property

    Public Property CurrentAlternativeSubFieldIndex() As Integer Implements Galtarix.Locator.IDocumentViewer.CurrentAlternativeSubFieldIndex
        Get
            Return m_CurrentAlternativeSubFieldIndex
        End Get
        Set(ByVal Value As Integer)
            m_CurrentAlternativeSubFieldIndex = Value
        End Set
    End Property

    Public Property ShowAllAlternatives() As Boolean Implements Galtarix.Locator.IDocumentViewer.ShowAllAlternatives
        Get
            Return m_bShowAllAlternatives
        End Get
        Set(ByVal Value As Boolean)
            m_bShowAllAlternatives = Value
        End Set
    End Property

    Public Property CurrentFieldIndex() As Integer Implements Galtarix.Locator.IDocumentViewer.CurrentFieldIndex
        Get
            Return m_CurrentFieldIndex
        End Get
        Set(ByVal Value As Integer)
            m_CurrentFieldIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Len returns 0 for both Nothing and an empty string, so either value shows the localized
    ''' not-classified text in angle brackets.
    ''' </summary>
    Public Property ClassName() As String
        Get
            Return m_ClassName
        End Get
        Set(ByVal Value As String)
            m_ClassName = Value
            If Len(m_ClassName) = 0 Then
                txtClassName.Text = "< " & frmDocView_lng.not_classified & " >"
            Else
                txtClassName.Text = m_ClassName
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only here; InternalRotateImage uses it as the page to rotate and to redisplay.
    ''' </summary>
    Public ReadOnly Property CurrentDisplayPage() As Integer Implements Galtarix.Locator.IDocumentViewer.CurrentDisplayPage
        Get
            Return m_CurrentDisplayPage
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 whenever no XDoc is loaded, even if the viewer is showing a plain image.
    ''' </summary>
    Public ReadOnly Property PageCount() As Integer Implements Galtarix.Locator.IDocumentViewer.PageCount
        Get
            If m_CurrentXDoc Is Nothing Then
                Return 0
            Else
                Return m_CurrentXDoc.CDoc.Pages.Count
            End If
        End Get
    End Property

#End Region

#Region "IDocumentViewer"

    ''' <summary>
    ''' Loads a plain text file. The processing tools are re-enabled only if ActivateButtons last
    ''' allowed it. The encoding detected by CscTextRepresentation and the file name are kept for
    ''' SaveText. The image tools are disabled and Save is enabled.
    ''' </summary>
    Public Sub DisplayTextFile(ByVal Filename As String)
        If m_bCanProcess Then
            InternalActivateButtons(True)
        End If

        Dim TextRepresentation As New CscTextRepresentation
        TextRepresentation.Filename = Filename

        SetText(TextRepresentation.Text)
        m_TextEncoding = TextRepresentation.TextEncoding
        m_TextFilename = Filename

        Me.MakeTextVisible()

        Me.UltraToolbarsManager1.Tools("Show Text").SharedProps.Enabled = True
        Me.UltraToolbarsManager1.Tools("ShowImagePopupMenu").SharedProps.Enabled = False
        Me.UltraToolbarsManager1.Tools("ShowImageColor").SharedProps.Enabled = False
        Me.UltraToolbarsManager1.Tools("ShowImageBW").SharedProps.Enabled = False
        Me.UltraToolbarsManager1.Tools("Save").SharedProps.Enabled = True

        DisplayFilename(Filename)
        TextRepresentation = Nothing
        m_TooltipMode = TooltipMode.TTMNothing
    End Sub

    ''' <summary>
    ''' The zoom is reset to 1.0 before the text is loaded, so a left-to-right page does not keep
    ''' the 1.6 zoom that a right-to-left page before it received. Empty page text disables the box.
    ''' </summary>
    Private Sub SetTextFromXDocPage(ByVal oPage As CscXDocPage)
        m_bOnSetText = True
        TextModified = False
        RichTextBox1.Clear()
        RichTextBox1.ZoomFactor = 1.0F
        Dim t As String = oPage.Text
        RichTextBox1.Text = t
        If CBool(oPage.RightToLeft) Then
            RichTextBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
            RichTextBox1.ZoomFactor = 1.6F
        Else
            RichTextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        End If
        If Len(t) = 0 Then
            RichTextBox1.Enabled = False
        Else
            RichTextBox1.Enabled = True
        End If
        m_TooltipMode = TooltipMode.TTMNothing
        ' ReDim with upper bound 0 leaves a single element at index 0 and discards the class ids
        ' of the previous text.
        ReDim m_ClassIdsByLine(0)
        m_bOnSetText = False
    End Sub

    ''' <summary>
    ''' The box is emptied and black is set as the selection colour before the new text is assigned,
    ''' so the new text starts black instead of inheriting colours from earlier highlighting.
    ''' </summary>
    Private Sub SetText(ByVal sText As String)
        m_bOnSetText = True
        TextModified = False
        RichTextBox1.Text = ""
        RichTextBox1.SelectionStart = 0
        RichTextBox1.SelectionLength = 1
        RichTextBox1.SelectionColor = Color.Black
        RichTextBox1.Text = sText
        If Len(sText) = 0 Then
            RichTextBox1.Enabled = False
        Else
            RichTextBox1.Enabled = True
        End If
        m_TooltipMode = TooltipMode.TTMNothing
        ReDim m_ClassIdsByLine(0)
        m_bOnSetText = False
    End Sub

#End Region

#Region "Rotate"

    ''' <summary>
    ''' Rotating left is passed on as a 270 degree rotation, and rotating right as a 90 degree
    ''' rotation.
    ''' </summary>
    Private Sub OnRotateLeft()
        InternalRotateImage(CscRotationInfo.CscRotate270Degree)
    End Sub

    Private Sub OnRotateRight()
        InternalRotateImage(CscRotationInfo.CscRotate90Degree)
    End Sub

    ''' <summary>
    ''' Without an XDoc, the viewer's CscImage is rotated, saved over its own file in its own
    ''' format, and assigned to the viewer again so the viewer shows the new image. An image without
    ''' a file name is left alone. With an XDoc, a RotatePage command rotates the current page and
    ''' the page is displayed again. Every exception, including a failed cast, is shown in a message
    ''' box and not passed to the caller.
    ''' </summary>
    Private Sub InternalRotateImage(ByVal Rotation As CscRotationInfo)
        Dim RotationType As CscXDocRotationTypeEnum
        Try

            If m_CurrentXDoc Is Nothing Then
                Dim img As CscImage = CType(MpsViewer1.Document, CscImage)
                If img Is Nothing Then
                    Return
                End If
                If Len(img.Filename) > 0 Then
                    img.RotateImage(Rotation)

                    'save the image
                    img.Save(img.Filename, img.FileFormat)

                    'and show the image again in the viewer
                    MpsViewer1.Document = img
                End If
            Else
                Select Case Rotation
                    Case CscRotationInfo.CscRotate270Degree
                        RotationType = CscXDocRotationTypeEnum.CscXDocRotateTextRep270Degree
                    Case CscRotationInfo.CscRotate90Degree
                        RotationType = CscXDocRotationTypeEnum.CscXDocRotateTextRep90Degree
                End Select
                Dim xdocInfo As CscXDocInfo
                ' An XDoc with no parent folder is wrapped in a new CscXDocInfo. Otherwise the
                ' info is taken from the folder at the XDoc's index there.
                If (m_CurrentXDoc.ParentFolder Is Nothing) Then
                    xdocInfo = New CscXDocInfo()
                    xdocInfo.ReplaceXDoc(m_CurrentXDoc)
                Else
                    xdocInfo = m_CurrentXDoc.ParentFolder.DocInfos.ItemByIndex(m_CurrentXDoc.IndexInFolder)
                End If
                ' Throwing here sends the localized message to the catch below, so the user sees
                ' it in the same box as any other rotation failure.
                If (xdocInfo.IsPageStructureReadOnly) Then
				    Throw New Exception(frmDocView_lng.Cannot_rotate)
			    End If
                Call New RotatePage(Project, Nothing).Execute(xdocInfo, m_CurrentDisplayPage, Rotation)
                DisplayXDocPage(m_CurrentDisplayPage, True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
        End Try
    End Sub

#End Region

#Region "Save text"

    ''' <summary>
    ''' Asks the user to confirm, refuses read-only files, raises OnSaveCurrentDocument, then writes
    ''' the text in the encoding recorded at load time. The text is captured before the event is
    ''' raised.
    ''' </summary>
    Private Sub SaveText()
        Dim sw As StreamWriter = Nothing

        If MessageBox.Show(frmDocView_lng.Do_you_want_to_save_the_current_text_file_, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub

        Dim TextFile As FileInfo = New FileInfo(m_TextFilename)
        If (TextFile.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            MessageBox.Show(frmDocView_lng._readonly, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK)
        Else
            Dim sText As String = RichTextBox1.Text
            Try
                ' The file is opened only if Cancel is still False after
                ' OnSaveCurrentDocument has been raised.
                Dim Cancel As Boolean
                RaiseEvent OnSaveCurrentDocument(Cancel)
                If Cancel Then Exit Sub
                ' ANSI maps to the windows-1252 code page and the other values map to the matching
                ' .NET encodings. Append is False, so the file is overwritten. The UTF-8 and
                ' Unicode encodings also write a byte order mark.
                Select Case m_TextEncoding
                    Case CscTextEncoding.CscTextEncodingAnsi
                        sw = New StreamWriter(m_TextFilename, False, System.Text.Encoding.GetEncoding("windows-1252"))
                    Case CscTextEncoding.CscTextEncodingUnicodeBigEndian
                        sw = New StreamWriter(m_TextFilename, False, System.Text.Encoding.BigEndianUnicode)
                    Case CscTextEncoding.CscTextEncodingUnicodeLittleEndian
                        sw = New StreamWriter(m_TextFilename, False, System.Text.Encoding.Unicode)
                    Case CscTextEncoding.CscTextEncodingUTF_8
                        sw = New StreamWriter(m_TextFilename, False, System.Text.Encoding.UTF8)
                    Case CscTextEncoding.CscTextEncodingUSASCII
                        sw = New StreamWriter(m_TextFilename, False, System.Text.Encoding.ASCII)
                    ' For an unknown encoding the writer stays Nothing, so nothing is written and
                    ' the text stays marked as modified.
                    Case Else
                        MessageBox.Show(frmDocView_lng.Unknown_CASCADELib_CscTextEncoding_enum_entry, m_IOEM.MsgBoxTitle)
                End Select
            Catch ex As Exception
                Cursor = Cursors.Default
                dlgErrorMessage.ShowErrorEx(ex, String.Empty, String.Empty)
            End Try
            ' The writer is Nothing if the encoding was unknown or opening the file failed. Both
            ' failures were already reported above.
            If Not sw Is Nothing Then
                Try
                    sw.Write(sText)
                    sw.Close()
                    ' The modified marker is cleared only after both the write and the close
                    ' succeed.
                    TextModified = False
                Catch ex As Exception
                    Cursor = Cursors.Default
                    dlgErrorMessage.ShowErrorEx(ex, String.Empty, String.Empty)
                Finally
                    sw.Dispose()
                End Try
            End If
        End If
    End Sub

#End Region

#Region "TextHighlighting"

    ''' <summary>
    ''' Paints every highlight item over black text and then restores the user's selection. An
    ''' RtfOffset of -1 means the item offsets are measured from the caret position. Positive
    ''' relevance gives blue and negative relevance gives red, with the channel value 127 plus 128
    ''' times the item's magnitude divided by the largest magnitude. For example, with a maximum of
    ''' 10, relevance 5 gives blue 191 and relevance -10 gives red 255. If every relevance is 0, all
    ''' items are pure red.
    ''' </summary>
    Public Sub DisplayTextHighlighting(ByRef TextHL As CscTextHighlighting, ByVal RtfOffset As Integer)
        Dim nOldStrtPos As Integer, nOldStrtLen As Integer

        nOldStrtPos = RichTextBox1.SelectionStart
        nOldStrtLen = RichTextBox1.SelectionLength
        If RtfOffset = -1 Then
            RtfOffset = nOldStrtPos
        End If


        RichTextBox1.SelectionStart = 0
        RichTextBox1.SelectionLength = Len(RichTextBox1.Text)
        RichTextBox1.SelectionColor = Color.Black

        Dim nNumOfHighlight As Integer
        nNumOfHighlight = TextHL.ItemCount()

        Dim nHighlightIdx As Integer
        Dim nStart As Integer, nLength As Integer
        Dim nPrevStart As Integer
        Dim nPrevRelevance As Integer
        Dim nMaxRelevance As Integer, nCurRelevance As Integer
        Dim bSkipProcess As Boolean

        nMaxRelevance = 0
        ' First pass: finds the largest absolute relevance, which is the divisor for every colour
        ' channel.
        For nHighlightIdx = 0 To nNumOfHighlight - 1
            If (Math.Abs(TextHL.ItemRelevance(nHighlightIdx)) > nMaxRelevance) Then
                nMaxRelevance = Math.Abs(TextHL.ItemRelevance(nHighlightIdx))
            End If
        Next


        For nHighlightIdx = 0 To nNumOfHighlight - 1
            nCurRelevance = 0
            nStart = TextHL.ItemOffset(nHighlightIdx) + RtfOffset
            nLength = TextHL.ItemLength(nHighlightIdx)
            bSkipProcess = False
            ' An item that starts inside the previous painted span is clipped only when that span
            ' was more relevant. For example, previous span 10 to 20 with relevance 8, current
            ' item at 15 with length 10 and relevance 3: it is painted from 20 to 25 instead. With
            ' length 4 it ends at 19, lies fully covered and is skipped. A more relevant item
            ' overwrites the earlier colour. The first item is never clipped, because both
            ' trackers start at 0.
            If nPrevStart > nStart And nPrevRelevance > Math.Abs(TextHL.ItemRelevance(nHighlightIdx)) Then
                If nPrevStart < nStart + nLength Then
                    nLength = nLength - (nPrevStart - nStart)
                    nStart = nPrevStart
                Else
                    bSkipProcess = True
                End If
            End If

            If Not bSkipProcess Then
                RichTextBox1.SelectionStart = nStart
                RichTextBox1.SelectionLength = nLength
                If nMaxRelevance = 0 Then
                    RichTextBox1.SelectionColor = Color.Red
                Else
                    If (TextHL.ItemRelevance(nHighlightIdx) > 0) Then
                        RichTextBox1.SelectionColor = Color.FromArgb(0, 0, CInt((TextHL.ItemRelevance(nHighlightIdx) * 128) / nMaxRelevance + 127))
                    Else
                        RichTextBox1.SelectionColor = Color.FromArgb(CInt(((Math.Abs((TextHL.ItemRelevance(nHighlightIdx) * 128)) / nMaxRelevance)) + 127), 0, 0)
                    End If
                End If
                ' Tracks the end and the relevance of the span just painted; only the most recent
                ' painted span is compared with the next item.
                nPrevStart = RichTextBox1.SelectionStart + nLength
                nPrevRelevance = Math.Abs(TextHL.ItemRelevance(nHighlightIdx))
            End If
        Next

        ' Puts back the selection that was there before painting, so highlighting does not move
        ' the user's caret.
        RichTextBox1.SelectionStart = nOldStrtPos
        RichTextBox1.SelectionLength = nOldStrtLen
    End Sub

#End Region


End Class
