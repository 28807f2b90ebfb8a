' Trains a language package to recognize table header lines and to link header keywords to the
' main project's global columns, inside a modal dialog that also acts as a document viewer. Start
' builds a small internal classification project, shows the current document node and opens the
' dialog. Each time the training text changes, Retrain trains that internal project and Classify
' marks the wide lines on the first page that it judges to be headers. Those header lines are
' shown one at a time in a second viewer. There, a rectangle drawn by the user collects words, and
' a popup of global columns stores them as header keywords, which can also be edited in the grid.
' m_bChanged records any edit and becomes Start's return value.
Option Strict On
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Image
Imports Galtarix.Locator
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Memphis.Extensions
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinEditors

Public Class frmLPDocView
    Implements Galtarix.Locator.IDocumentViewer, Galtarix.Locator.IDocumentViewerProperties, Galtarix.Locator.IViewerControl

    ''' <summary>
    ''' Set to True on the first Activated event, so HeaderViewer_Resize ignores resizes that happen
    ''' while the form is still being laid out.
    ''' </summary>
    Private m_bCanUseResize As Boolean = False
    Private m_oLP As CscLanguagePackage = New CscLanguagePackage
    ''' <summary>
    ''' Classifier built by CreateInternalProject. Retrain labels header text with class ID 1 and
    ''' non-header text with ID 2, and Classify reads ID 1 as "header".
    ''' </summary>
    Private m_oProjectIntern As CscProject
    ''' <summary>
    ''' Supplies the global columns. Grid row i and popup tool keys both come from GlobalColumns, so
    ''' the grid relies on row order matching index order.
    ''' </summary>
    Private m_oProjectMain As CscProject
    ''' <summary>
    ''' Header-line zones found by Classify, each keyed by its line's IndexOnDocument as a string.
    ''' m_CurrentDisplayZone walks them from 1 to Count.
    ''' </summary>
    Private m_cZones As CscCollection
    Private m_CurrentDisplayZone As Integer = 1
    ''' <summary>
    ''' The page coordinates of the crop's top-left corner, stored by DisplayZone, so HeaderViewer
    ''' positions can be mapped back onto the page.
    ''' </summary>
    Private m_HeaderOffsetX As Integer = 0
    Private m_HeaderOffsetY As Integer = 0
    ''' <summary>
    ''' Words picked in HeaderViewer and waiting for the user to choose a global column from the
    ''' popup. It is cleared after a column tool is clicked.
    ''' </summary>
    Private m_Words2Add As String
    Private m_CurrentDisplayPage As Integer
    Private m_CurrentXDoc As CscXDocument
    Private m_CurrentFilename As String
    ''' <summary>
    ''' True only while NextDocPressed or PrevDocPressed handlers are running.
    ''' </summary>
    Private m_ToolbarWasClicked As Boolean
    Private m_HighlightMode As eHighlightMode
    Private m_bHighlighting As Boolean
    Private m_ViewerObserver As IViewerObserver
    ''' <summary>
    ''' Set by every edit to m_oLP (training lines, keywords, notes, advanced dialog) and returned
    ''' by Start once the dialog closes.
    ''' </summary>
    Private m_bChanged As Boolean = False

    Public Event ViewerVisible(bVisible As Boolean)

    Public Event NextDocPressed As IViewerControl.NextDocPressedEventHandler Implements IViewerControl.NextDocPressed
    Public Event PrevDocPressed As IViewerControl.PrevDocPressedEventHandler Implements IViewerControl.PrevDocPressed
    Public Event NextPagePressed As IViewerControl.NextPagePressedEventHandler Implements IViewerControl.NextPagePressed
    Public Event PrevPagePressed As IViewerControl.PrevPagePressedEventHandler Implements IViewerControl.PrevPagePressed
    Public Event ShowOrHideCalled As IViewerControl.ShowOrHideCalledEventHandler Implements IViewerControl.ShowOrHideCalled
    Public Event WordsSelected As IDocumentViewer.WordsSelectedEventHandler Implements IDocumentViewer.WordsSelected

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_CurrentDisplayPage = 0
        ' No document is loaded yet, so the status panels show "- / -".
        UpdatePageStatusInformation()
        Splitter1.BackColor = modColorLabel.SPLITTER_BACK_COLOR
        m_ToolbarWasClicked = False
    End Sub

    ''' <summary>
    ''' Order matters. m_oProjectMain and m_oLP must be assigned before InitColumns, because it
    ''' reads GlobalColumns and HeaderWords. ShowDocNode then retrains and classifies using m_oLP
    ''' and the internal project.
    ''' </summary>
    Public Function Start(oParent As System.Windows.Forms.IWin32Window, oLP As CscLanguagePackage, oProj As CscProject) As Boolean
        CreateInternalProject()
        m_oProjectMain = oProj
        m_oLP = oLP
        InitColumns()
        ShowDocNode(modInfo.pApplicationWindow.GetCurrentDocNode(), False)
        ' A missing XDoc or one with no representations counts as invalid. The viewer control is
        ' detached from the application window and False is returned without showing the dialog.
        If m_CurrentXDoc Is Nothing OrElse m_CurrentXDoc.Representations.Count = 0 Then
            MsgBox(frmLPDocView_lng.MESSAGE_InvalidDoc, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
            modInfo.pApplicationWindow.SetViewerControl(Nothing)
            Return False
        Else
            UpdateStatus()
            ' Setting the text raises rtbNotes_TextChanged, which marks the package changed, so
            ' the flag is reset on the next line.
            rtbNotes.Text = m_oLP.Notes
            m_bChanged = False
            ' Blocks until the user closes the dialog.
            ShowDialog(oParent)
            Return m_bChanged
        End If
    End Function

    Private Sub InitColumns()
        UpdateGrid()
        UpdateGCMenu()
    End Sub

    ''' <summary>
    ''' Adds one button per global column to the popup, keyed by the column ID as a string. That
    ''' numeric key is how ToolClick's Case Else recognizes a column choice. The Exists check keeps
    ''' repeated calls from adding the same tool twice.
    ''' </summary>
    Private Sub UpdateGCMenu()
        Dim oPopup As PopupMenuTool = CType(UltraToolbarsManager1.Tools("popupGlobalColumns"), PopupMenuTool)
        For i As Integer = 0 To m_oProjectMain.GlobalColumns.Count - 1
            Dim oGC As CscGlobalColumn = m_oProjectMain.GlobalColumns.ItemByIndex(i)
            Dim oTool As New ButtonTool(m_oProjectMain.GlobalColumns.ItemByIndex(i).ID.ToString)
            oTool.SharedProps.Caption = oGC.DisplayName
            oTool.Key = CStr(m_oProjectMain.GlobalColumns.ItemByIndex(i).ID)
            If Not UltraToolbarsManager1.Tools.Exists(oTool.Key) Then
                UltraToolbarsManager1.Tools.AddRange(New ToolBase() {oTool})
                oPopup.Tools.AddRange(New ToolBase() {oTool})
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds every row from scratch: column 0 holds the global column's display name and column
    ''' 1 its header words joined by semicolons.
    ''' </summary>
    Private Sub UpdateGrid()
        UltraDataSource1.Rows.Clear()
        Dim oGC As CscGlobalColumn
        For i As Integer = 0 To m_oProjectMain.GlobalColumns.Count - 1
            oGC = m_oProjectMain.GlobalColumns.ItemByIndex(i)
            Dim oRow As UltraDataRow = UltraDataSource1.Rows.Add()
            oRow(0) = oGC.DisplayName
            Dim sWords As String = GetHeaderWordsList(m_oLP.HeaderWords(oGC.ID))
            oRow(1) = sWords
        Next
        Grid.UpdateData()
    End Sub

    ''' <summary>
    ''' Joins the words with ";" and no trailing separator, for example "Qty" and "Amount" give
    ''' "Qty;Amount". An empty collection gives "".
    ''' </summary>
    Private Function GetHeaderWordsList(oWords As CscHeaderWords) As String
        Dim sList As String = ""
        For i As Integer = 0 To oWords.Count - 1
            If i > 0 Then
                sList &= ";"
            End If
            sList &= oWords.ItemByIndex(i)
        Next
        Return sList
    End Function

    ''' <summary>
    ''' Creates a fresh project with one view and the two classes Header and NonHeader. It is
    ''' untrained until Retrain runs.
    ''' </summary>
    Private Sub CreateInternalProject()
        m_oProjectIntern = New CscProject
        m_oProjectIntern.AddView("AFTextClassifier", "AFC")
        m_oProjectIntern.AddClass("Header", "")
        m_oProjectIntern.AddClass("NonHeader", "")
    End Sub

    Public Property HighlightMode() As eHighlightMode Implements IDocumentViewer.HighlightMode
        Get
            Return m_HighlightMode
        End Get
        Set(Value As eHighlightMode)
            m_HighlightMode = Value
        End Set
    End Property

    Public ReadOnly Property CurrentDisplayPage() As Integer Implements IDocumentViewer.CurrentDisplayPage
        Get
            Return m_CurrentDisplayPage
        End Get
    End Property

    Public ReadOnly Property PageCount() As Integer Implements IDocumentViewer.PageCount
        Get
            ' With no document loaded there are no pages to report.
            If m_CurrentXDoc Is Nothing Then
                Return 0
            Else
                Return m_CurrentXDoc.CDoc.Pages.Count
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads page 0 of an image file straight into the viewer without going through an XDoc, so the
    ''' text and save tools are disabled.
    ''' </summary>
    Public Sub DisplayImageFile(Filename As String) 
        Dim oImage As CscImage = New CscImage
        oImage.Load(Filename, 0)
        MpsViewer1.Document = oImage
        UltraToolbarsManager1.Tools("Show Text").SharedProps.Enabled = False
        UltraToolbarsManager1.Tools("Show Image").SharedProps.Enabled = True
        UltraToolbarsManager1.Tools("Save").SharedProps.Enabled = False
        DisplayFilename(Filename)
        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerImageChanged()
        End If
        If m_ViewerObserver IsNot Nothing Then
            ' The page count passed to the observer comes from m_CurrentXDoc, not from the image
            ' just loaded.
            m_ViewerObserver.ViewerPageChanged(0, m_CurrentXDoc.CDoc.Pages.Count)
        End If
    End Sub

    ''' <summary>
    ''' Called from Load. It applies localized captions to tabs and tools, then reads accelerator
    ''' keys from the given registry path.
    ''' </summary>
    Private Sub InitToolbar()
        UltraTabControl1.Tabs("WHAT").Text = frmLPDocView_lng.TAB_WHAT
        UltraTabControl1.Tabs("HOW").Text = frmLPDocView_lng.TAB_HOW
        UltraTabControl1.Tabs("STATUS").Text = frmLPDocView_lng.TAB_STATUS
        UltraTabControl1.Tabs("NOTES").Text = frmLPDocView_lng.TAB_NOTES
        UltraTabControl1.Tabs("HEADERS").Text = frmLPDocView_lng.TAB_HEADERS
        UltraToolbarsManager1.Tools("NextDoc").SharedProps.Caption = frmLPDocView_lng.TOOL_NextDoc
        UltraToolbarsManager1.Tools("PrevDoc").SharedProps.Caption = frmLPDocView_lng.TOOL_PrevDoc
        UltraToolbarsManager1.Tools("ZoomIn").SharedProps.Caption = frmLPDocView_lng.TOOL_ZoomIn
        UltraToolbarsManager1.Tools("ZoomOut").SharedProps.Caption = frmLPDocView_lng.TOOL_ZoomOut
        UltraToolbarsManager1.Tools("Best Fit").SharedProps.Caption = frmLPDocView_lng.TOOL_Best_Fit
        UltraToolbarsManager1.Tools("Help").SharedProps.Caption = frmLPDocView_lng.TOOL_Help
        UltraToolbarsManager1.Tools("ShowInfo").SharedProps.Caption = frmLPDocView_lng.TOOL_ShowInfo
        UltraToolbarsManager1.Tools("Headerlines").SharedProps.Caption = frmLPDocView_lng.TOOL_Headerlines
        Galtarix.Shared.modToolbar.DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' A document with no representations just clears the viewer. Otherwise the previous document's
    ''' page images are unloaded before switching, and page 0 is shown.
    ''' </summary>
    Private Sub DisplayXDoc(ByRef XDoc As CscXDocument)
        If XDoc.Representations.Count = 0 Then
            Clear()
            Exit Sub
        End If
        If m_CurrentXDoc IsNot Nothing Then
            m_CurrentXDoc.CDoc.UnloadImages()
        End If
        m_CurrentXDoc = XDoc
        If m_CurrentXDoc IsNot Nothing AndAlso m_CurrentXDoc.CDoc.Pages.Count > 0 Then
            ' bLoadImage is forced to True because m_CurrentDisplayPage may already be 0 from the
            ' previous document, and DisplayXDocPage would then skip loading the image.
            DisplayXDocPage(0, True)
        Else
            MpsViewer1.Document = Nothing
        End If
    End Sub

    Public Sub DisplayInBW(value As ICscColorConversion) Implements IViewerControl.DisplayInBW
    End Sub

    Public Sub ForwardKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Implements IViewerControl.ForwardKeyDown
    End Sub

    ''' <summary>
    ''' pageNr -1 means "the current page". The image is reloaded only when the page changes or
    ''' bLoadImage is set, but the status bar and the observer are updated on every call.
    ''' </summary>
    Public Sub DisplayXDocPage(pageNr As Integer, Optional bLoadImage As Boolean = False) Implements IDocumentViewer.DisplayXDocPage
        If pageNr = -1 Then
            pageNr = m_CurrentDisplayPage
        End If
        If Not (m_CurrentDisplayPage = pageNr) Or bLoadImage Then
            MpsViewer1.ShowPageImage(m_CurrentXDoc, pageNr)
        End If
        m_CurrentDisplayPage = pageNr
        UpdatePageStatusInformation()
        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerImageChanged()
            m_ViewerObserver.ViewerPageChanged(pageNr, m_CurrentXDoc.CDoc.Pages.Count)
        End If
    End Sub

    ''' <summary>
    ''' Panel 2 shows the page image resolution and panel 3 the 1-based page position, for example
    ''' "2 / 5" for index 1 of five pages. Both show "- / -" when there is no document or no image.
    ''' </summary>
    Private Sub UpdatePageStatusInformation()
        If m_CurrentXDoc Is Nothing Then
            StatusBarPanel2.Text = "- / -"
            StatusBarPanel3.Text = "- / -"
        Else
            Dim oImage As CscImage = CType(m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).GetImage(), CscImage)
            If oImage IsNot Nothing Then
                StatusBarPanel2.Text = CStr(oImage.XResolution) & "dpi / " & CStr(oImage.YResolution) & "dpi"
                StatusBarPanel3.Text = CStr(m_CurrentDisplayPage + 1) & " / " & CStr(m_CurrentXDoc.CDoc.Pages.Count)
            Else
                StatusBarPanel2.Text = "- / -"
                StatusBarPanel3.Text = "- / -"
            End If
        End If
    End Sub

    Private Sub OnZoomIn()
        MpsViewer1.ZoomIn()
    End Sub

    Private Sub OnZoomOut()
        MpsViewer1.ZoomOut()
    End Sub

    Private Sub OnBestFit()
        MpsViewer1.ZoomMode = MpsZoomMode.MpsZoomBestFit
    End Sub

    Private Sub DisplayFilename(ByRef path As String)
        m_CurrentFilename = path
        StatusBar1.Panels(0).Text = path
    End Sub

    ''' <summary>
    ''' Any exception from a tool action is reported in a message box after resetting the cursor, so
    ''' a failed action does not leave the dialog stuck.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Try
            Select Case e.Tool.Key
                Case "Headerlines"
                    ShowAdvanced()
                Case "NextDoc"
                    m_ToolbarWasClicked = True
                    RaiseEvent NextDocPressed()
                    m_ToolbarWasClicked = False
                Case "PrevDoc"
                    m_ToolbarWasClicked = True
                    RaiseEvent PrevDocPressed()
                    m_ToolbarWasClicked = False
                Case "ZoomIn"
                    OnZoomIn()
                Case "ZoomOut"
                    OnZoomOut()
                Case "Best Fit"
                    OnBestFit()
                Case "Help"
                    InternalShowHelp()
                Case "ShowInfo"
                ' Tools created by UpdateGCMenu have numeric keys (global column IDs). Clicking
                ' one assigns the pending words to that column.
                Case Else
                    If IsNumeric(e.Tool.Key) Then
                        AddHeaderWords(CInt(e.Tool.Key))
                        m_Words2Add = ""
                    End If
            End Select
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, modMain.MsgBoxTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Reclassifies from scratch. All viewer zones are cleared, then each text line on page 0 that
    ''' is wider than half the page is classified on its own. For example, on a page 2480 wide a
    ''' line must exceed 1240. A line counts as a header when its best class is 1 with confidence
    ''' above 0.8.
    ''' </summary>
    Private Sub Classify()
        If m_oProjectIntern IsNot Nothing Then
            If m_CurrentXDoc Is Nothing Then
                btnNextLine.Enabled = False
                btnPrevLine.Enabled = False
                Exit Sub
            End If
            MpsViewer1.Zones.Clear()
            m_cZones = New CscCollection
            For i As Integer = 0 To m_CurrentXDoc.Pages.ItemByIndex(0).TextLines.Count - 1
                Dim oResult As CscResult
                Dim oLine As CscXDocTextLine = m_CurrentXDoc.Pages.ItemByIndex(0).TextLines.ItemByIndex(i)
                ' Only page 0's text lines are examined, whatever page is currently displayed.
                If oLine.Width > m_CurrentXDoc.Pages.ItemByIndex(0).Width * 0.5 Then
                    Dim oNode As CscDocNode = New CscDocNode
                    Dim oRep As CscTextRepresentation = New CscTextRepresentation
                    oRep.Text = oLine.Text
                    oNode.Representations.Append(CType(oRep, CscRepresentation))
                    ' Each line is wrapped in a temporary document node carrying only its text, so
                    ' the classifier sees the line as a tiny document.
                    m_oProjectIntern.ClassifyNode(oNode, Nothing, False)
                    oResult = oNode.GetResult(m_oProjectIntern.ClsResultRepTag)
                    If oResult IsNot Nothing AndAlso oResult.get_BestClassId(0) = 1 AndAlso oResult.get_BestConfidence(0) > 0.8 Then
                        Dim oZone As MpsSelectionZone = MpsViewer1.Zones.Append(oLine.Left, oLine.Top, oLine.Width, oLine.Height, "")
                        oZone.BorderVisible = False
                        oZone.BackgroundColor = Convert.ToUInt32(RGB(57, 192, 67))
                        ' StringTag "42" marks classified header zones so that ClearZones keeps
                        ' them. LongTag holds the line's index on the page.
                        oZone.StringTag = "42"
                        oZone.LongTag = i
                        ' The viewer is zoomed to each header zone in turn, so the last one found
                        ' is the one left in view.
                        MpsViewer1.ZoomMode = MpsZoomMode.MpsZoomFree
                        MpsViewer1.MakeRectangleVisible(oZone.Left, oZone.Top, oZone.Width, oZone.Height, 20)
                        MpsViewer1.ZoomToRectangle(oZone.Left, oZone.Top, oZone.Width, oZone.Height)
                        ' The key is the line's document-wide index, which HeaderViewer_ZoneAdded
                        ' later uses to filter words to this line.
                        m_cZones.Add(oZone, oLine.IndexOnDocument.ToString)
                    End If
                End If
            Next
            DisplayZones()
        End If
    End Sub

    ''' <summary>
    ''' Resets line navigation and shows the first header zone. The Next button is enabled only when
    ''' there are at least two zones, and Prev stays disabled at zone 1.
    ''' </summary>
    Private Sub DisplayZones()
        btnNextLine.Enabled = False
        btnPrevLine.Enabled = False
        If m_cZones.Count = 0 Then
            HeaderViewer.Clear()
        Else
            If m_cZones.Count > 1 Then
                btnNextLine.Enabled = True
            End If
            m_CurrentDisplayZone = 1
            DisplayZone()
        End If
    End Sub

    ''' <summary>
    ''' Crops the current zone, plus a 5-pixel margin on each side, from the current page image into
    ''' a new image in a matching color format. Margins that would fall off the page are clipped.
    ''' For example, a zone at Left 3, Width 400 gives nSrcLeft 0, nDestLeft 2 and nWidth 408 on a
    ''' wide page, so the copy lands 2 pixels in.
    ''' </summary>
    Private Sub DisplayZone()
        Dim oZone As MpsSelectionZone = CType(m_cZones.ItemByIndex(m_CurrentDisplayZone), MpsSelectionZone)
        Dim oImage As CscImage
        Dim nSrcLeft, nSrcTop, nDestLeft, nDestTop, nWidth, nHeight As Integer
        Dim oPageImage As CscImage = CType(m_CurrentXDoc.CDoc.Pages.ItemByIndex(m_CurrentDisplayPage).GetImage(), CscImage)
        oImage = New CscImage
        ' 8-bit RGB pages become RGB24 and 8-bit single-sample pages become Gray8. Anything else
        ' is copied as binary.
        If oPageImage.BitsPerSample = 8 And oPageImage.SamplesPerPixel = 3 Then
            oImage.CreateImage(CscImageColorFormat.CscImgColFormatRGB24, oZone.Width + 10, oZone.Height + 10, oPageImage.XResolution, oPageImage.YResolution)
        ElseIf oPageImage.BitsPerSample = 8 And oPageImage.SamplesPerPixel = 1 Then
            oImage.CreateImage(CscImageColorFormat.CscImgColFormatGray8, oZone.Width + 10, oZone.Height + 10, oPageImage.XResolution, oPageImage.YResolution)
        Else
            oImage.CreateImage(CscImageColorFormat.CscImgColFormatBinary, oZone.Width + 10, oZone.Height + 10, oPageImage.XResolution, oPageImage.YResolution)
        End If
        nSrcLeft = Math.Max(0, oZone.Left - 5)
        nDestLeft = nSrcLeft - (oZone.Left - 5)
        nSrcTop = Math.Max(0, oZone.Top - 5)
        nDestTop = nSrcTop - (oZone.Top - 5)
        nWidth = Math.Min(oPageImage.Width, oZone.Left + oZone.Width + 5) - nSrcLeft
        nHeight = Math.Min(oPageImage.Height, oZone.Top + oZone.Height + 5) - nSrcTop
        oImage.CopyRect(oPageImage, nSrcLeft, nSrcTop, nDestLeft, nDestTop, nWidth, nHeight)
        HeaderViewer.Document = oImage
        HeaderViewer.ZoomMode = MpsZoomMode.MpsZoomFitWidth
        ' Stores where the crop starts on the page so HeaderViewer_MouseMoveEvent can turn crop
        ' coordinates back into page coordinates.
        m_HeaderOffsetX = nSrcLeft
        m_HeaderOffsetY = nSrcTop
        oImage = Nothing
    End Sub

    ''' <summary>
    ''' Ctrl+left-click on a line adds its text as a header example, and Ctrl+right-click adds it as
    ''' non-header. Training and classification are then rerun immediately.
    ''' </summary>
    Private Sub MpsViewer1_MouseDownEvent(sender As Object, e As _IMpsViewerEvents_MouseDownEvent) Handles MpsViewer1.MouseDownEvent
        If Galtarix.Shared.Keyboard.CtrlKeyPressed() Then
            Dim oLine As CscXDocTextLine = GetTextLine(e.x, e.y)
            If oLine IsNot Nothing Then
                If e.button = 1 Then
                    m_oLP.AddHeader(oLine.Text)
                    ' Adding "xxx" as non-header text keeps NonHeaderText non-empty once a header
                    ' has been added this way.
                    If m_oLP.NonHeaderText.Length = 0 Then
                        m_oLP.AddNonHeader("xxx")
                    End If
                ElseIf e.button = 2 Then
                    ' The text is read from the document-wide line list using the clicked line's
                    ' IndexOnDocument.
                    m_oLP.AddNonHeader(m_CurrentXDoc.TextLines.ItemByIndex(oLine.IndexOnDocument).Text)
                End If
                m_bChanged = True
                UpdateStatus()
                Retrain()
                Classify()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the count and quality labels. A Quality outside 1 to 3 leaves only the label's
    ''' prefix.
    ''' </summary>
    Private Sub UpdateStatus()
        If m_oLP.HeaderLineCount = 0 Then
            lblHeaderCount.Text = frmLPDocView_lng._0_header_lines_trained
        ElseIf m_oLP.HeaderLineCount = 1 Then
            lblHeaderCount.Text = frmLPDocView_lng._1_header_line_trained
        Else
            lblHeaderCount.Text = m_oLP.HeaderLineCount.ToString & " " & frmLPDocView_lng.header_lines_trained
        End If
        If m_oLP.NonHeaderLineCount = 0 Then
            lblNonHeaderCount.Text = frmLPDocView_lng._0_non_header_lines_trained
        ElseIf m_oLP.NonHeaderLineCount = 1 Then
            lblNonHeaderCount.Text = frmLPDocView_lng._1_non_header_line_trained
        Else
            lblNonHeaderCount.Text = m_oLP.NonHeaderLineCount.ToString & " " & frmLPDocView_lng.non_header_lines_trained
        End If
        lblQuality.Text = frmLPDocView_lng.Quality_of_this_table_header_pack_is & " "
        Select Case m_oLP.Quality
            Case 1
                lblQuality.Text &= frmLPDocView_lng.bad & "."
            Case 2
                lblQuality.Text &= frmLPDocView_lng.ok & "."
            Case 3
                lblQuality.Text &= frmLPDocView_lng.good & "."
        End Select
        ' The advanced header-lines tool is enabled only when both header and non-header training
        ' exist, by count and by text.
        If m_oLP.HeaderLineCount > 0 And m_oLP.NonHeaderLineCount > 0 And m_oLP.HeaderText.Length > 0 And m_oLP.NonHeaderText.Length > 0 Then
            UltraToolbarsManager1.Tools("Headerlines").SharedProps.Enabled = True
        Else
            UltraToolbarsManager1.Tools("Headerlines").SharedProps.Enabled = False
        End If
        ' The hint is hidden once any line has been trained. Nothing here shows it again.
        If m_oLP.NonHeaderLineCount + m_oLP.HeaderLineCount <> 0 Then
            lblHint.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until some header text exists. It builds a root with one folder per class, each
    ''' holding a single document with all of that class's training text, and trains the internal
    ''' project on that tree.
    ''' </summary>
    Private Sub Retrain()
        If m_oLP.HeaderText <> "" Then
            Dim oRoot As CscDocNode = New CscDocNode
            Dim oHeaderFolder As CscDocNode = New CscDocNode
            Dim oNonHeaderFolder As CscDocNode = New CscDocNode
            Dim oHeaderDoc As CscDocNode = New CscDocNode
            Dim oNonHeaderDoc As CscDocNode = New CscDocNode
            Dim oRep As CscTextRepresentation = New CscTextRepresentation
            oRep.Text = m_oLP.HeaderText
            oHeaderDoc.Representations.Append(CType(oRep, CscRepresentation))
            oHeaderDoc.DefClassID = 1
            oRep = New CscTextRepresentation
            oRep.Text = m_oLP.NonHeaderText
            oNonHeaderDoc.Representations.Append(CType(oRep, CscRepresentation))
            oNonHeaderDoc.DefClassID = 2
            oHeaderFolder.Subnodes.Append(oHeaderDoc)
            oHeaderFolder.DefClassID = 1
            oNonHeaderFolder.Subnodes.Append(oNonHeaderDoc)
            oNonHeaderFolder.DefClassID = 2
            oRoot.Subnodes.Append(oHeaderFolder)
            oRoot.Subnodes.Append(oNonHeaderFolder)
            ' Retrain can run before Start has created the project, so it creates one if needed.
            If m_oProjectIntern Is Nothing Then
                CreateInternalProject()
            End If
            m_oProjectIntern.TrainNode(oRoot, "")
        End If
    End Sub

    ''' <summary>
    ''' Hovering over a zone shows the line's text as a tooltip only if that zone's LongTag is 42,
    ''' which the hover zone below sets. Off any zone, the previous hover zone is removed and a blue
    ''' band the full page width is drawn over the line under the pointer.
    ''' </summary>
    Private Sub MpsViewer1_MouseMoveEvent(sender As Object, e As _IMpsViewerEvents_MouseMoveEvent) Handles MpsViewer1.MouseMoveEvent
        Dim oLine As CscXDocTextLine = GetTextLine(e.x, e.y)
        If e.zoneIndex >= 0 Then
            If MpsViewer1.Zones(e.zoneIndex).LongTag = 42 And oLine IsNot Nothing Then
                MpsViewer1.Tooltip = oLine.Text
            Else
                MpsViewer1.Tooltip = ""
            End If
        ElseIf m_CurrentXDoc IsNot Nothing Then
            ClearZones()
            If oLine IsNot Nothing Then
                ' The hover zone's StringTag is left empty, so the next ClearZones call removes it
                ' while keeping the header zones.
                Dim oZone As MpsSelectionZone = MpsViewer1.Zones.Append(0, oLine.Top, m_CurrentXDoc.Pages.ItemByIndex(m_CurrentDisplayPage).Width, oLine.Height, "")
                oZone.BorderVisible = False
                oZone.BackgroundColor = Convert.ToUInt32(RGB(193, 206, 255))
                oZone.LongTag = 42
            End If
            MpsViewer1.Tooltip = ""
        End If
    End Sub

    ''' <summary>
    ''' After converting to document coordinates, only y is used to find the line, so any x along
    ''' the row finds the same line on the current page.
    ''' </summary>
    Private Function GetTextLine(x As Integer, y As Integer) As CscXDocTextLine
        MpsViewer1.Client2Doc(x, y)
        Return m_CurrentXDoc.GetTextLineAtPos(m_CurrentDisplayPage, y)
    End Function

    ''' <summary>
    ''' Walks backwards so that removing a zone does not shift the indices still to be visited.
    ''' Zones tagged "42" by Classify survive.
    ''' </summary>
    Private Sub ClearZones()
        For i As Integer = MpsViewer1.Zones.Count - 1 To 0 Step -1
            If MpsViewer1.Zones(i).StringTag <> "42" Then
                MpsViewer1.Zones.Remove(i)
            End If
        Next
    End Sub

    Public Function GetViewer() As AxMpsViewer Implements IDocumentViewer.GetViewer
        Return MpsViewer1
    End Function

    ''' <summary>
    ''' One flag switches every kind of zone editing in the main viewer on or off together.
    ''' </summary>
    Public Sub SetViewerObserver(ViewerObserver As IViewerObserver, AllowEdit As Boolean) Implements IDocumentViewer.SetViewerObserver
        m_ViewerObserver = ViewerObserver
        MpsViewer1.AllowInsert = AllowEdit
        MpsViewer1.AllowDeletion = AllowEdit
        MpsViewer1.AllowMove = AllowEdit
        MpsViewer1.AllowResize = AllowEdit
        MpsViewer1.AllowSelection = AllowEdit
    End Sub

    ''' <summary>
    ''' The zone event handlers below only forward the zone index to the observer, when one has been
    ''' set.
    ''' </summary>
    Private Sub MpsViewer1_ZoneAdded(sender As Object, e As _IMpsViewerEvents_ZoneAddedEvent) Handles MpsViewer1.ZoneAdded
        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerZoneAdded(e.zoneIndex)
        End If
    End Sub

    Private Sub MpsViewer1_ZoneDeleted(sender As Object, e As _IMpsViewerEvents_ZoneDeletedEvent) Handles MpsViewer1.ZoneDeleted
        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerZoneDeleted(e.zoneIndex)
        End If
    End Sub

    Private Sub MpsViewer1_ZoneMoved(sender As Object, e As _IMpsViewerEvents_ZoneMovedEvent) Handles MpsViewer1.ZoneMoved
        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerZoneMoved(e.zoneIndex)
        End If
    End Sub

    Private Sub MpsViewer1_ZoneResized(sender As Object, e As _IMpsViewerEvents_ZoneResizedEvent) Handles MpsViewer1.ZoneResized
        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerZoneResized(e.zoneIndex)
        End If
    End Sub

    Private Sub MpsViewer1_ZoneSelectionChanged(sender As Object, e As _IMpsViewerEvents_ZoneSelectionChangedEvent) Handles MpsViewer1.ZoneSelectionChanged
        If m_ViewerObserver IsNot Nothing Then
            m_ViewerObserver.ViewerZoneSelected(e.zoneIndex, e.bSelected)
        End If
    End Sub

    ''' <summary>
    ''' The window getters and setters pass straight through to the form's own bounds and
    ''' visibility.
    ''' </summary>
    Public Function GetWindowHeight() As Integer Implements IDocumentViewerProperties.GetWindowHeight
        Return Me.Height
    End Function

    Public Function GetWindowLeft() As Integer Implements IDocumentViewerProperties.GetWindowLeft
        Return Me.Left
    End Function

    Public Function GetWindowTop() As Integer Implements IDocumentViewerProperties.GetWindowTop
        Return Me.Top
    End Function

    Public Function GetWindowVisible() As Boolean Implements IDocumentViewerProperties.GetWindowVisible
        Return Me.Visible
    End Function

    Public Function GetWindowWidth() As Integer Implements IDocumentViewerProperties.GetWindowWidth
        Return Me.Width
    End Function

    Public Sub SetWindowHeight(nVal As Integer) Implements IDocumentViewerProperties.SetWindowHeight
        Me.Height = nVal
    End Sub

    Public Sub SetWindowLeft(nVal As Integer) Implements IDocumentViewerProperties.SetWindowLeft
        Me.Left = nVal
    End Sub

    Public Sub SetWindowTop(nVal As Integer) Implements IDocumentViewerProperties.SetWindowTop
        Me.Top = nVal
    End Sub

    Public Sub SetWindowVisible(bVal As Boolean) Implements IDocumentViewerProperties.SetWindowVisible
        Me.Visible = bVal
    End Sub

    Public Sub SetWindowWidth(nVal As Integer) Implements IDocumentViewerProperties.SetWindowWidth
        Me.Width = nVal
    End Sub

    Public Sub EnableNextDoc(Enable As Boolean) Implements IViewerControl.EnableNextDoc
        UltraToolbarsManager1.Tools("NextDoc").SharedProps.Enabled = Enable
    End Sub

    Public Sub EnablePrevDoc(Enable As Boolean) Implements IViewerControl.EnablePrevDoc
        UltraToolbarsManager1.Tools("PrevDoc").SharedProps.Enabled = Enable
    End Sub

    ''' <summary>
    ''' Clears the display and disables both document and line navigation. m_CurrentXDoc is left as
    ''' it was.
    ''' </summary>
    Public Sub Clear() Implements IViewerControl.Clear
        MpsViewer1.Clear()
        EnableNextDoc(False)
        EnablePrevDoc(False)
        btnNextLine.Enabled = False
        btnPrevLine.Enabled = False
        DisplayFilename("")
    End Sub

    Public Function GetCurrentFilename() As String Implements IViewerControl.GetCurrentFilename
        Return m_CurrentFilename
    End Function

    ''' <summary>
    ''' Redraws only when the requested page is the one on screen.
    ''' </summary>
    Public Sub RefreshImage(pageNr As Integer) Implements IViewerControl.RefreshImage
        If m_CurrentXDoc IsNot Nothing AndAlso pageNr = m_CurrentDisplayPage Then
            MpsViewer1.ShowPageImage(m_CurrentXDoc, pageNr)
        End If
    End Sub

    ''' <summary>
    ''' These auto-properties only store their values. Nothing in this class reads them.
    ''' </summary>
    Public Property CurrentTableRowIndex As Integer Implements IDocumentViewer.CurrentTableRowIndex

    Public Property ContrastedHighlighting As Boolean Implements IDocumentViewer.ContrastedHighlighting

    Public Property CurrentAlternativeIndex As Integer Implements IDocumentViewer.CurrentAlternativeIndex

    Public Property CurrentAlternativeSubFieldIndex As Integer Implements IDocumentViewer.CurrentAlternativeSubFieldIndex

    Public Property CurrentFieldIndex As Integer Implements IDocumentViewer.CurrentFieldIndex

    Public Property HighlightKeywords As Boolean Implements IDocumentViewer.HighlightKeywords

    Public Property CurrentLocatorIndex As Integer Implements IDocumentViewer.CurrentLocatorIndex

    Public Property ShowAllAlternatives As Boolean Implements IDocumentViewer.ShowAllAlternatives

    ''' <summary>
    ''' Passes False for bLoadImage, so asking for the page already shown does not reload its image.
    ''' </summary>
    Public Sub ShowDocNodePage(PageIndex As Integer) Implements IViewerControl.ShowDocNodePage
        DisplayXDocPage(PageIndex, False)
    End Sub

    ''' <summary>
    ''' A Nothing node clears the viewer. A node with an XDoc representation is displayed, retrained
    ''' and classified. If reading its XDoc throws, the error is shown and the method returns
    ''' without displaying anything or making the form visible.
    ''' </summary>
    Public Sub ShowDocNode(DocNode As CscDocNode, MakeVisible As Boolean) Implements IViewerControl.ShowDocNode
        If DocNode Is Nothing Then
            Clear()
            Exit Sub
        End If
        Dim oXDocNode As CscXDocNode = CType(DocNode.GetRepresentation("XDoc"), CscXDocNode)
        If oXDocNode IsNot Nothing Then
            Dim oXDoc As CscXDocument
            Try
                oXDoc = oXDocNode.XDoc
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, modMain.MsgBoxTitle)
                oXDoc = Nothing
                Exit Sub
            End Try
            DisplayXDoc(oXDoc)
            DisplayFilename(oXDocNode.FileName)
            Retrain()
            Classify()
        End If
        If MakeVisible AndAlso Not Me.Visible Then
            MyBase.Show()
        End If
    End Sub

    ''' <summary>
    ''' Steps back one header zone. Prev is disabled on reaching zone 1, and Next is re-enabled
    ''' since there is now a zone after this one.
    ''' </summary>
    Private Sub btnPrevLine_Click(sender As Object, e As EventArgs) Handles btnPrevLine.Click
        If m_CurrentDisplayZone <> 1 Then
            btnNextLine.Enabled = True
            m_CurrentDisplayZone -= 1
            DisplayZone()
            If m_CurrentDisplayZone = 1 Then
                btnPrevLine.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps forward one header zone, disabling Next on reaching the last zone.
    ''' </summary>
    Private Sub btnNextLine_Click(sender As Object, e As EventArgs) Handles btnNextLine.Click
        If m_CurrentDisplayZone <> m_cZones.Count Then
            btnPrevLine.Enabled = True
            m_CurrentDisplayZone += 1
            DisplayZone()
            If m_CurrentDisplayZone = m_cZones.Count Then
                btnNextLine.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The title includes the package's language name.
    ''' </summary>
    Private Sub frmLPDocView_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Text = String.Format(frmLPDocView_lng.Training_for_Table_Header_Pack, m_oLP.LanguageName)
        m_bCanUseResize = True
    End Sub

    ''' <summary>
    ''' Maps the pointer from crop coordinates back to the page with the stored offsets and shows
    ''' the word under it as a tooltip. The tooltip is changed only when the word differs from the
    ''' text ToolTip1 currently holds.
    ''' </summary>
    Private Sub HeaderViewer_MouseMoveEvent(sender As Object, e As _IMpsViewerEvents_MouseMoveEvent) Handles HeaderViewer.MouseMoveEvent
        If HeaderViewer.DocumentImage IsNot Nothing Then
            Dim oWord As CscXDocWord
            Dim x As Integer = e.x
            Dim y As Integer = e.y
            HeaderViewer.Client2Doc(x, y)
            oWord = m_CurrentXDoc.GetWordAtPoint(m_CurrentDisplayPage, x + m_HeaderOffsetX, y + m_HeaderOffsetY)
            If oWord Is Nothing Then
                HeaderViewer.Tooltip = ""
                Exit Sub
            End If
            If oWord.Text <> ToolTip1.GetToolTip(HeaderViewer) Then
                HeaderViewer.Tooltip = oWord.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refits the crop to the new width, but only after the first activation.
    ''' </summary>
    Private Sub HeaderViewer_Resize(sender As Object, e As EventArgs) Handles HeaderViewer.Resize
        If m_bCanUseResize AndAlso HeaderViewer.Document IsNot Nothing Then
            HeaderViewer.ZoomMode = MpsZoomMode.MpsZoomFitWidth
        End If
    End Sub

    ''' <summary>
    ''' These handlers swap the close picture between its normal and hover images as the pointer
    ''' enters or leaves.
    ''' </summary>
    Private Sub picClose_MouseEnter(sender As Object, e As EventArgs)
        CType(sender, UltraPictureBox).Image = picClsOver.Image
    End Sub

    Private Sub picClose2_MouseEnter(sender As Object, e As EventArgs)
        CType(sender, UltraPictureBox).Image = picClsOver.Image
    End Sub

    Private Sub picClose_MouseLeave(sender As Object, e As EventArgs)
        CType(sender, UltraPictureBox).Image = picCls.Image
    End Sub

    Private Sub picClose2_MouseLeave(sender As Object, e As EventArgs)
        CType(sender, UltraPictureBox).Image = picCls.Image
    End Sub

    ''' <summary>
    ''' The change flag is set only when the advanced dialog reports a change, but labels, training
    ''' and classification are refreshed either way.
    ''' </summary>
    Private Sub ShowAdvanced()
        Dim oDlg As New frmLPAdvanced
        If oDlg.Start(m_oLP) Then
            m_bChanged = True
        End If
        oDlg.Dispose()
        UpdateStatus()
        Retrain()
        Classify()
    End Sub

    ''' <summary>
    ''' Any change to the notes box, including the programmatic one in Start, is written to the
    ''' package and marks it changed.
    ''' </summary>
    Private Sub rtbNotes_TextChanged(sender As Object, e As EventArgs) Handles rtbNotes.TextChanged
        If m_oLP IsNot Nothing Then
            m_oLP.Notes = rtbNotes.Text
            m_bChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Handles a rectangle drawn on the header crop. It finds the page words inside that rectangle,
    ''' placed relative to the current line zone's corner, and keeps only those on that zone's line.
    ''' The remaining text becomes m_Words2Add and the global-column popup is shown.
    ''' </summary>
    Private Sub HeaderViewer_ZoneAdded(sender As Object, e As _IMpsViewerEvents_ZoneAddedEvent) Handles HeaderViewer.ZoneAdded
        Dim oZone As MpsSelectionZone = HeaderViewer.Zones(e.zoneIndex)
        Dim oLineZone As MpsSelectionZone = CType(m_cZones.ItemByIndex(m_CurrentDisplayZone), MpsSelectionZone)
        ' The zone's key is the line's IndexOnDocument, which is compared with each word's
        ' LineIndex.
        Dim nLineIndex As Integer = CInt(m_cZones.ItemName(m_CurrentDisplayZone))
        Dim oWords As CscXDocWords = m_CurrentXDoc.GetWordsInRect(m_CurrentDisplayPage, oLineZone.Left + oZone.Left, oLineZone.Top + oZone.Top, oZone.Width, oZone.Height)
        For i As Integer = oWords.Count - 1 To 0 Step -1
            If oWords.ItemByIndex(i).LineIndex <> nLineIndex Then
                oWords.Remove(i)
            End If
        Next
        ' A line feed that follows a space is folded into that space, so the kept words read as
        ' one line.
        m_Words2Add = Replace(oWords.Text, " " & vbLf, " ")
        If m_Words2Add IsNot Nothing AndAlso m_Words2Add.Length > 0 Then
            UltraToolbarsManager1.ShowPopup("popupGlobalColumns")
        Else
            ' Nothing usable was selected, so the drawn rectangle is discarded.
            HeaderViewer.Zones.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Removes the drawn rectangle, then adds the pending words to the chosen column. Empty text or
    ''' an exact duplicate is ignored, leaving the change flag and the grid untouched.
    ''' </summary>
    Private Sub AddHeaderWords(GCID As Integer)
        HeaderViewer.Zones.Clear()
        If m_Words2Add <> "" AndAlso Not HeaderWordExists(GCID, m_Words2Add) Then
            m_oLP.HeaderWords(GCID).Add(m_Words2Add)
            m_bChanged = True
            UpdateGrid()
        End If
    End Sub

    ''' <summary>
    ''' Returns True if w exactly matches an entry already stored for the column.
    ''' </summary>
    Private Function HeaderWordExists(GCID As Integer, w As String) As Boolean
        For i As Integer = 0 To m_oLP.HeaderWords(GCID).Count - 1
            If m_oLP.HeaderWords(GCID).ItemByIndex(i) = w Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' After editing a keyword cell, replaces the column's whole word list with the cell text split
    ''' on ";". For example, "Qty;;Amount" stores three entries, one of them empty. The row is
    ''' reactivated because UpdateGrid rebuilds every row.
    ''' </summary>
    Private Sub Grid_AfterExitEditMode(sender As Object, e As EventArgs) Handles Grid.AfterExitEditMode
        If Grid.ActiveCell IsNot Nothing AndAlso Grid.ActiveCell.Column.Index = 1 Then
            Dim nRow As Integer = Grid.ActiveCell.Row.Index
            ' The grid row index is used as the GlobalColumns index, matching how UpdateGrid fills
            ' the rows.
            Dim nID As Integer = m_oProjectMain.GlobalColumns.ItemByIndex(Grid.ActiveCell.Row.Index).ID
            m_oLP.HeaderWords(nID).Clear()
            Dim aWords() As String = Grid.ActiveCell.Text.Split(";"c)
            For i As Integer = 0 To UBound(aWords)
                m_oLP.HeaderWords(nID).Add(aWords(i))
            Next
            m_bChanged = True
            UpdateGrid()
            Grid.Rows(nRow).Activate()
        End If
    End Sub

    Private Sub Grid_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        ' Enter leaves edit mode, which raises AfterExitEditMode and commits the words.
        If Grid.ActiveCell IsNot Nothing AndAlso e.KeyChar = ChrW(13) AndAlso Grid.ActiveCell.IsInEditMode Then
            Grid.PerformAction(UltraGridAction.ExitEditMode, False, False)
        End If
    End Sub

    Private Sub UltraTabPageControl5_SizeChanged(sender As Object, e As EventArgs) Handles UltraTabPageControl5.SizeChanged
        ' Sizes the column-name column to the visible rows whenever the tab page changes size.
        If Grid.DisplayLayout.Bands(0).Columns.Count <> 0 Then
            Grid.DisplayLayout.Bands(0).Columns(0).PerformAutoResize(PerformAutoSizeType.VisibleRows)
        End If
    End Sub

    Private Sub frmLPDocView_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
        Splitter1.BackColor = modColorLabel.SPLITTER_BACK_COLOR
    End Sub

    ''' <summary>
    ''' Sets the tab control tall enough to show every grid row plus the header and a 16-pixel
    ''' allowance.
    ''' </summary>
    Private Sub Splitter1_DoubleClick(sender As Object, e As EventArgs) Handles Splitter1.DoubleClick
        Dim nHeight As Integer = 0
        For i As Integer = 0 To Grid.Rows.Count - 1
            nHeight += Grid.Rows(i).Height
        Next
        nHeight += Grid.DisplayLayout.Bands(0).Header.Height
        nHeight += 16
        UltraTabControl1.Height = nHeight
    End Sub

    ''' <summary>
    ''' Closing the popup removes the rectangle drawn in HeaderViewer, whether or not a column was
    ''' picked.
    ''' </summary>
    Private Sub UltraToolbarsManager1_AfterToolCloseup(sender As Object, e As ToolDropdownEventArgs) Handles UltraToolbarsManager1.AfterToolCloseup
        HeaderViewer.Zones.Clear()
    End Sub

    Private Sub Grid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles Grid.InitializeLayout
        e.Layout.Bands(0).Columns(0).Header.Caption = frmLPDocView_lng.TableColumns
        e.Layout.Bands(0).Columns(1).Header.Caption = frmLPDocView_lng.TableKeywords
    End Sub

    Public Sub SetSubfieldColors(Colors As List(Of Color)) Implements IDocumentViewer.SetSubfieldColors
    End Sub

    Private Sub frmLPDocView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitToolbar()
    End Sub

    ''' <summary>
    ''' The Help tool and F1 both open the same help topic.
    ''' </summary>
    Private Shared Sub InternalShowHelp()
        modMain.ShowHelp(2053)
    End Sub

    Private Sub frmGlobalColumnSettings_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the same help topic as the Help toolbar button.
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            InternalShowHelp()
        End If
    End Sub

    Public Property ReturnWords As Boolean Implements IDocumentViewer.ReturnWords

    Public Sub HighlightSpecialRects(s As String) Implements IDocumentViewer.HighlightSpecialRects
    End Sub

    Public Property LocatorHighlightMode As eLocatorHighlightMode Implements IDocumentViewer.LocatorHighlightMode

    Public Property ZoneInformation As IDocumentViewer.eZoneInformation Implements IDocumentViewer.ZoneInformation

    Public Sub ResetHighlighting() Implements IDocumentViewer.ResetHighlighting
    End Sub
End Class
