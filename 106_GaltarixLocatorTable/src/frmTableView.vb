' Shows one document at a time from a CscDocNode. ShowDocNode takes the node's XDoc
' representation, and every redraw goes through DisplayXDocPage, which clamps the page, shows the
' image or the text and then rebuilds the zones through DrawZones. What drawing depends on (the
' page, the design flag, text mode, special rectangles and highlight properties) is kept in fields
' and properties, so setters such as HighlightSpecialRects and ResetHighlighting change that state
' and redraw the shown page. The document buttons only raise events for the host, while the page
' buttons change the page here and then report it. A user's close hides the window.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.TableLoc
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared

''' <summary>
''' The table locator's document window. It takes the place of the main viewer while dlgLocTable is
''' open: it shows the design or test document, the table that the locator found on it (rows as
''' zones) and the special rectangles of a test (the order numbers), and lets the user page through
''' the document, zoom and switch between image and text.
''' </summary>
Public Class frmTableView
    Implements IViewerControl
    Implements IDocumentViewer

    ''' <summary>
    ''' Raised with lCONTEXTID_TABLEVIEW by both the help button and F1.
    ''' </summary>
    Public Event ShowHelp(ByVal topicId As Integer)
    ''' <summary>
    ''' Raised with False when the design document's master item zone is deleted in the viewer.
    ''' </summary>
    Public Event ItemSelected(ByVal bSelected As Boolean)
    Public Event NextDocPressed() Implements IViewerControl.NextDocPressed
    Public Event PrevDocPressed() Implements IViewerControl.PrevDocPressed
    ''' <summary>
    ''' The page events are raised after the redraw, carrying the page that is now shown.
    ''' </summary>
    Public Event NextPagePressed(ByVal PageIndex As Integer) Implements IViewerControl.NextPagePressed
    Public Event PrevPagePressed(ByVal PageIndex As Integer) Implements IViewerControl.PrevPagePressed
    Public Event ShowOrHideCalled(ByVal show As Boolean) Implements IViewerControl.ShowOrHideCalled
    Public Event WordsSelected(ByVal oWords As CscXDocWords) Implements IDocumentViewer.WordsSelected

    Private Const lCONTEXTID_TABLEVIEW As Integer = 1300

    Private m_oTableLoc As CscTableLocator
    Private m_oProject As CscProject
    Private m_oDocNode As CscDocNode
    Private m_oXDoc As CscXDocument
    ''' <summary>
    ''' Set only by the three-argument ShowDocNode and kept for later two-argument calls. It decides
    ''' the label text, whether the master item is drawn and whether zone deletions are handled.
    ''' </summary>
    Private m_bDesign As Boolean
    Private m_bTextMode As Boolean
    Private m_bTextEditable As Boolean
    ''' <summary>
    ''' Zero-based index of the page shown.
    ''' </summary>
    Private m_iPage As Integer
    ''' <summary>
    ''' Uses the format given at HighlightSpecialRects; "" means none. Clear and ResetHighlighting
    ''' empty it.
    ''' </summary>
    Private m_sSpecialRects As String = ""
    Private m_Observer As IViewerObserver
    Private m_SubfieldColors As List(Of Color)

    ''' <summary>The dialog that opened this window.</summary>
    Public Property dlgLocTable As dlgLocTable
    ''' <summary>The design table whose master item is shown on the design document.</summary>
    Public Property DesignTable As CscDesignTable

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Init(ByVal oTableLoc As CscTableLocator, ByVal oProject As CscProject)
        m_oTableLoc = oTableLoc
        m_oProject = oProject
        Text = frmTableView_lng.TestDocuments
        SetToolTip(btnPrevDoc, frmTableView_lng.TT_PrevDoc_Title, frmTableView_lng.TT_PrevDoc_Text)
        SetToolTip(btnNextDoc, frmTableView_lng.TT_NextDoc_Title, frmTableView_lng.TT_NextDoc_Text)
        SetToolTip(btnPrevPage, frmTableView_lng.TT_PrevPage_Title, frmTableView_lng.TT_PrevPage_Text)
        SetToolTip(btnNextPage, frmTableView_lng.TT_NextPage_Title, frmTableView_lng.TT_NextPage_Text)
        SetToolTip(btnZoomIn, frmTableView_lng.TT_ZoomIn_Title, frmTableView_lng.TT_ZoomIn_Text)
        SetToolTip(btnZoomOut, frmTableView_lng.TT_ZoomOut_Title, frmTableView_lng.TT_ZoomOut_Text)
        SetToolTip(btnBestFit, frmTableView_lng.TT_BestFit_Title, frmTableView_lng.TT_BestFit_Text)
        SetToolTip(btnFitToWidth, frmTableView_lng.TT_FitToWidth_Title, frmTableView_lng.TT_FitToWidth_Text)
        SetToolTip(btnShowImage, frmTableView_lng.TT_ShowImage_Title, frmTableView_lng.TT_ShowImage_Text)
        SetToolTip(btnShowText, frmTableView_lng.TT_ShowText_Title, frmTableView_lng.TT_ShowText_Text)
        SetToolTip(btnHelp, frmTableView_lng.TT_Help_Title, frmTableView_lng.TT_Help_Text)
    End Sub

    Private Sub SetToolTip(ByVal ctl As Control, ByVal title As String, ByVal text As String)
        ' The tooltip shows the title with the text on the next line.
        ToolTip1.SetToolTip(ctl, title & vbCrLf & text)
    End Sub

    ''' <summary>
    ''' In text mode the document's text is shown instead of its image; it can be edited only where
    ''' the host allows it.
    ''' </summary>
    Public Sub EnableTextMode(ByVal bTextEditable As Boolean)
        m_bTextEditable = bTextEditable
        ' m_bTextEditable is only stored here; the text box's ReadOnly flag is what stops edits.
        txtDocument.ReadOnly = Not bTextEditable
    End Sub

    ''' <summary>
    ''' Shows a document node; a design document shows the master item of the design table.
    ''' </summary>
    Public Sub ShowDocNode(ByVal DocNode As CscDocNode, ByVal MakeVisible As Boolean, ByVal IsDesign As Boolean)
        ' The design flag is set before delegating, so the label and the zones drawn already use
        ' it.
        m_bDesign = IsDesign
        ShowDocNode(DocNode, MakeVisible)
    End Sub

    Public Sub ShowDocNode(ByVal DocNode As CscDocNode, ByVal MakeVisible As Boolean) Implements IViewerControl.ShowDocNode
        m_oDocNode = DocNode
        ' The document is forgotten first, so a node without an XDoc representation leaves m_oXDoc
        ' as Nothing and DisplayXDocPage clears the viewer.
        m_oXDoc = Nothing
        m_iPage = 0
        If DocNode IsNot Nothing Then
            Dim oXDocNode As CscXDocNode = CType(DocNode.GetRepresentation("XDoc"), CscXDocNode)
            If oXDocNode IsNot Nothing Then m_oXDoc = oXDocNode.XDoc
        End If
        lblDocument.Text = If(m_bDesign, frmTableView_lng.DesignDocument, frmTableView_lng.TestDocuments)
        DisplayXDocPage(0, True)
        ' The window is shown only when asked and hidden; a visible window stays as it is.
        If MakeVisible AndAlso Not Visible Then Show()
    End Sub

    Public Sub ShowDocNodePage(ByVal PageIndex As Integer) Implements IViewerControl.ShowDocNodePage
        DisplayXDocPage(PageIndex, True)
    End Sub

    Public Sub RefreshImage(ByVal PageIndex As Integer) Implements IViewerControl.RefreshImage
        DisplayXDocPage(PageIndex, True)
    End Sub

    ''' <summary>
    ''' The document and the special rectangles are forgotten; with no document PageCount is 0, so
    ''' the page label is emptied.
    ''' </summary>
    Public Sub Clear() Implements IViewerControl.Clear
        m_oDocNode = Nothing
        m_oXDoc = Nothing
        m_sSpecialRects = ""
        Viewer.Clear()
        txtDocument.Clear()
        UpdatePageButtons()
    End Sub

    Public Sub EnablePrevDoc(ByVal Enable As Boolean) Implements IViewerControl.EnablePrevDoc
        btnPrevDoc.Enabled = Enable
    End Sub

    Public Sub EnableNextDoc(ByVal Enable As Boolean) Implements IViewerControl.EnableNextDoc
        btnNextDoc.Enabled = Enable
    End Sub

    Public Sub DisplayInBW(ByVal value As ICscColorConversion) Implements IViewerControl.DisplayInBW
        ' With no document, or with the shown page beyond the last, nothing changes; otherwise the
        ' bitonal image is shown with the given conversion and the zones are drawn on it.
        If m_oXDoc Is Nothing OrElse m_iPage >= m_oXDoc.CDoc.Pages.Count Then Return
        Viewer.ShowBitonalPageImage(m_oXDoc, m_iPage, value)
        DrawZones()
    End Sub

    Public Sub ForwardKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Implements IViewerControl.ForwardKeyDown
        ' Keys forwarded by the host go through the same handler, so F1 there raises ShowHelp too.
        frmTableView_KeyDown(sender, e)
    End Sub

    Public Function GetCurrentFilename() As String Implements IViewerControl.GetCurrentFilename
        If m_oXDoc Is Nothing Then Return ""
        Return m_oXDoc.FileName
    End Function

#Region "IDocumentViewer"
    Public Property HighlightMode As eHighlightMode Implements IDocumentViewer.HighlightMode
    Public Property LocatorHighlightMode As eLocatorHighlightMode Implements IDocumentViewer.LocatorHighlightMode
    Public Property HighlightKeywords As Boolean Implements IDocumentViewer.HighlightKeywords
    ''' <summary>
    ''' -1 means no locator is chosen; DrawZones draws table rows only for an index inside Locators.
    ''' </summary>
    Public Property CurrentLocatorIndex As Integer = -1 Implements IDocumentViewer.CurrentLocatorIndex
    Public Property CurrentAlternativeIndex As Integer Implements IDocumentViewer.CurrentAlternativeIndex
    Public Property CurrentAlternativeSubFieldIndex As Integer Implements IDocumentViewer.CurrentAlternativeSubFieldIndex
    Public Property ShowAllAlternatives As Boolean Implements IDocumentViewer.ShowAllAlternatives
    Public Property ZoneInformation As IDocumentViewer.eZoneInformation Implements IDocumentViewer.ZoneInformation
    Public Property CurrentFieldIndex As Integer = -1 Implements IDocumentViewer.CurrentFieldIndex
    Public Property CurrentTableRowIndex As Integer = -1 Implements IDocumentViewer.CurrentTableRowIndex
    Public Property ContrastedHighlighting As Boolean Implements IDocumentViewer.ContrastedHighlighting
    Public Property ReturnWords As Boolean Implements IDocumentViewer.ReturnWords

    Public ReadOnly Property CurrentDisplayPage As Integer Implements IDocumentViewer.CurrentDisplayPage
        Get
            Return m_iPage
        End Get
    End Property

    Public ReadOnly Property PageCount As Integer Implements IDocumentViewer.PageCount
        Get
            ' 0 without a document; UpdatePageButtons relies on this.
            If m_oXDoc Is Nothing Then Return 0
            Return m_oXDoc.CDoc.Pages.Count
        End Get
    End Property

    ''' <summary>
    ''' Shows a page (-1: the page shown) with the locator's table and the special rectangles on it.
    ''' </summary>
    Public Sub DisplayXDocPage(ByVal PageNr As Integer, Optional ByVal bLoadImage As Boolean = False) Implements IDocumentViewer.DisplayXDocPage
        ' Any negative number keeps the current page.
        If PageNr >= 0 Then m_iPage = PageNr
        Viewer.Zones.Clear()
        txtDocument.Clear()
        ' No document, or one without pages, clears the viewer and draws no zones.
        If m_oXDoc Is Nothing OrElse m_oXDoc.CDoc.Pages.Count = 0 Then
            Viewer.Clear()
            UpdatePageButtons()
            Return
        End If
        ' A page beyond the end is clamped to the last one. For example, page 5 of a 3-page
        ' document becomes index 2, shown as "3 / 3".
        If m_iPage >= m_oXDoc.CDoc.Pages.Count Then m_iPage = m_oXDoc.CDoc.Pages.Count - 1
        If m_bTextMode Then
            ' Text mode shows the whole document's text, not just the current page.
            txtDocument.Text = m_oXDoc.Text
        Else
            Viewer.ShowPageImage(m_oXDoc, m_iPage)
        End If
        ' Zones are rebuilt in either mode; in text mode the viewer holding them is hidden.
        DrawZones()
        UpdatePageButtons()
    End Sub

    Public Sub SetViewerObserver(ByVal ViewerObserver As IViewerObserver, ByVal AllowEdit As Boolean) Implements IDocumentViewer.SetViewerObserver
        m_Observer = ViewerObserver
        ' One flag governs inserting, moving and resizing zones together.
        Viewer.AllowInsert = AllowEdit
        Viewer.AllowMove = AllowEdit
        Viewer.AllowResize = AllowEdit
    End Sub

    Public Function GetViewer() As AxMpsViewer Implements IDocumentViewer.GetViewer
        Return Viewer
    End Function

    Public Sub SetSubfieldColors(ByVal Colors As List(Of Color)) Implements IDocumentViewer.SetSubfieldColors
        m_SubfieldColors = Colors
    End Sub

    ''' <summary>
    ''' s is "R:G:B:" followed by rectangles "page;left;top;width;height;label" joined by "|"; an
    ''' empty string removes them.
    ''' </summary>
    Public Sub HighlightSpecialRects(ByVal s As String) Implements IDocumentViewer.HighlightSpecialRects
        ' Nothing counts as ""; the current page is redrawn with the new rectangles.
        m_sSpecialRects = If(s, "")
        DisplayXDocPage(-1, False)
    End Sub

    Public Sub ResetHighlighting() Implements IDocumentViewer.ResetHighlighting
        m_sSpecialRects = ""
        ' Setting hmNothing also stops DrawZones from drawing the locator's table rows.
        HighlightMode = eHighlightMode.hmNothing
        DisplayXDocPage(-1, False)
    End Sub
#End Region

    ''' <summary>
    ''' The rows of the table that the current locator found on this page, the design table's
    ''' master item on a design document, and the special rectangles.
    ''' </summary>
    Private Sub DrawZones()
        ' The master item is drawn only on a design document, on its own page, and only when Width
        ' + Height is above 0.
        If m_bDesign AndAlso DesignTable IsNot Nothing AndAlso DesignTable.MasterItem IsNot Nothing Then
            Dim mi As CscXDocTableLineItemTemplate = DesignTable.MasterItem
            If mi.Page = m_iPage AndAlso mi.Width + mi.Height > 0 Then
                Dim z As MpsSelectionZone = Viewer.Zones.Append(mi.Left, mi.Top, mi.Width, mi.Height, frmTableView_lng.ZoneName)
                z.BackgroundColor = CType(RGB(181, 250, 124), UInteger)
                z.Transparent = True
            End If
        End If

        ' m_oXDoc is set here, because both callers return earlier without a document.
        If HighlightMode <> eHighlightMode.hmNothing AndAlso CurrentLocatorIndex >= 0 AndAlso CurrentLocatorIndex < m_oXDoc.Locators.Count Then
            Dim oField As CscXDocField = m_oXDoc.Locators.ItemByIndex(CurrentLocatorIndex)
            If oField.Alternatives.Count > 0 Then
                ' Only the first alternative's table is drawn.
                Dim oTable As CscXDocTable = oField.Alternatives.ItemByIndex(0).Table
                For i As Integer = 0 To oTable.Rows.Count - 1
                    Dim oRow As CscXDocTableRow = oTable.Rows.ItemByIndex(i)
                    ' A row spanning several pages is drawn on each page from StartPage to EndPage
                    ' with that page's geometry; its label is the row number counting from 1.
                    If oRow.StartPage <= m_iPage AndAlso m_iPage <= oRow.EndPage Then
                        Dim z As MpsSelectionZone = Viewer.Zones.Append(oRow.Left(m_iPage), oRow.Top(m_iPage), oRow.Width(m_iPage), oRow.Height(m_iPage), (i + 1).ToString())
                        z.BackgroundColor = CType(RGB(250, 246, 179), UInteger)
                        z.Transparent = True
                    End If
                Next
            End If
        End If

        ' Example: "255:0:0:1;10;20;30;40;A|2;5;5;5;5" gives a red zone labelled A on page 1 at
        ' (10, 20), sized 30 by 40, and an unlabelled zone on page 2. Text after a fourth ":" is
        ' ignored, so labels cannot contain ":".
        Dim parts As String() = m_sSpecialRects.Split(":"c)
        ' Fewer than four parts, as after Clear or ResetHighlighting, draw nothing.
        If parts.Length < 4 Then Return
        Dim color As UInteger = CType(RGB(CInt(parts(0)), CInt(parts(1)), CInt(parts(2))), UInteger)
        For Each rect As String In parts(3).Split("|"c)
            Dim v As String() = rect.Split(";"c)
            ' Rectangles with fewer than five fields, or lying on another page, are skipped.
            If v.Length < 5 OrElse CInt(v(0)) <> m_iPage Then Continue For
            Dim z As MpsSelectionZone = Viewer.Zones.Append(CInt(v(1)), CInt(v(2)), CInt(v(3)), CInt(v(4)), If(v.Length > 5, v(5), ""))
            z.BackgroundColor = color
            z.Transparent = True
        Next
    End Sub

    Private Sub UpdatePageButtons()
        ' Previous is enabled above page 0 and Next below the last page; the label counts from 1,
        ' for example "2 / 5".
        btnPrevPage.Enabled = m_iPage > 0
        btnNextPage.Enabled = m_iPage < PageCount - 1
        lblPage.Text = If(PageCount = 0, "", String.Format("{0} / {1}", m_iPage + 1, PageCount))
    End Sub

    Private Sub btnPrevPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevPage.Click
        DisplayXDocPage(m_iPage - 1, True)
        RaiseEvent PrevPagePressed(m_iPage)
    End Sub

    Private Sub btnNextPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNextPage.Click
        DisplayXDocPage(m_iPage + 1, True)
        RaiseEvent NextPagePressed(m_iPage)
    End Sub

    Private Sub btnPrevDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevDoc.Click
        ' The document buttons only raise events; this window does not change the document itself.
        RaiseEvent PrevDocPressed()
    End Sub

    Private Sub btnNextDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNextDoc.Click
        RaiseEvent NextDocPressed()
    End Sub

    Private Sub btnZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click
        Viewer.ZoomIn()
    End Sub

    Private Sub btnZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZoomOut.Click
        Viewer.ZoomOut()
    End Sub

    Private Sub btnBestFit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBestFit.Click
        Viewer.ZoomMode = MpsZoomMode.MPSBestFit
    End Sub

    Private Sub btnFitToWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFitToWidth.Click
        Viewer.ZoomMode = MpsZoomMode.MPSFitToWidth
    End Sub

    Private Sub btnShowImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowImage.Click
        SetTextMode(False)
    End Sub

    Private Sub btnShowText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowText.Click
        SetTextMode(True)
    End Sub

    Private Sub SetTextMode(ByVal bText As Boolean)
        m_bTextMode = bText
        txtDocument.Visible = bText
        Viewer.Visible = Not bText
        ' Redraws the current page in the mode just chosen.
        DisplayXDocPage(-1, True)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        RaiseEvent ShowHelp(lCONTEXTID_TABLEVIEW)
    End Sub

    Private Sub frmTableView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then RaiseEvent ShowHelp(lCONTEXTID_TABLEVIEW)
    End Sub

    ''' <summary>
    ''' Deleting the master item's zone on the design document, after the user agrees, leaves the
    ''' locator without a master item.
    ''' </summary>
    Private Sub Viewer_ZoneDeleted(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneDeletedEvent) Handles Viewer.ZoneDeleted
        ' Zone deletions are handled only on a design document.
        If Not m_bDesign Then Return
        If MsgBox(frmTableView_lng.Delete_Zone, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppTitle) = MsgBoxResult.Yes Then
            RaiseEvent ItemSelected(False)
        End If
        ' The redraw rebuilds the zones from the current state, so answering No brings the deleted
        ' zone back.
        DisplayXDocPage(-1, False)
    End Sub

    ''' <summary>
    ''' The window is hidden, not closed, so that the locator dialog can show it again.
    ''' </summary>
    Private Sub frmTableView_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is cancelled; any other close reason closes the window
        ' normally. The host is told through ShowOrHideCalled(False).
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
            RaiseEvent ShowOrHideCalled(False)
        End If
    End Sub
End Class
