' Handles paging, zoom and the page shown for the locator dialogs and the table training, using
' the document and page state shared with the other parts of ctlDocEditor. The Goto methods check
' the target page against GetPageCount and then call DisplayPage. DisplayXDocPage clamps the page
' number, reloads the image only when needed, and reports the new page and its neighbours through
' PageNrChanged. Most IDocumentViewer properties just store values for the highlighting code. The
' window getters and setters pass their values through events and never move the control
' themselves.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Shared

' The document editor as the viewer of the locator dialogs and of the table training (IDocViewer,
' IDocumentViewer): paging, zooming and the page shown; the window bounds, which only the container
' knows, are asked of it by the OnGet/OnSetWindow events (IDocumentViewerProperties).
Partial Public Class ctlDocEditor

    Private m_LocatorHighlightMode As eLocatorHighlightMode
    Private m_ZoneInformation As IDocumentViewer.eZoneInformation
    ''' <summary>
    ''' Starts at -1 and keeps that value until a caller sets CurrentFieldIndex.
    ''' </summary>
    Private m_CurrentFieldIndex As Integer = -1
    Private m_bReturnWords As Boolean
    ''' <summary>
    ''' Holds the caller's list as passed to SetSubfieldColors.
    ''' </summary>
    Private m_SubfieldColors As List(Of Color)

#Region "IDocViewer"
    Public Sub GotoNextPage() Implements IDocViewer.GotoNextPage
        ' With no document, GetPageCount is 0, so 0 < -1 fails and nothing happens; on the last
        ' page of 3 (index 2), 2 < 2 fails too.
        If m_CurrentPage < GetPageCount() - 1 Then DisplayPage(m_CurrentPage + 1)
    End Sub

    Public Sub GotoPrevPage() Implements IDocViewer.GotoPrevPage
        ' On page 0 nothing happens, so the page index never goes below 0.
        If m_CurrentPage > 0 Then DisplayPage(m_CurrentPage - 1)
    End Sub

    Public Sub GotoFirstPage() Implements IDocViewer.GotoFirstPage
        If GetPageCount() > 0 Then DisplayPage(0)
    End Sub

    Public Sub GotoLastPage() Implements IDocViewer.GotoLastPage
        ' For a document of 3 pages this shows page index 2; with no document the check keeps
        ' DisplayPage from getting -1.
        If GetPageCount() > 0 Then DisplayPage(GetPageCount() - 1)
    End Sub

    Public Sub ZoomIn() Implements IDocViewer.ZoomIn
        MpsViewer1.ZoomIn()
    End Sub

    Public Sub ZoomOut() Implements IDocViewer.ZoomOut
        MpsViewer1.ZoomOut()
    End Sub

    ''' <summary>
    ''' Sets an explicit zoom factor, while the three methods below set a fit mode instead.
    ''' </summary>
    Public Sub SetZoomValue(ByVal ZoomVal As Double) Implements IDocViewer.SetZoomValue
        MpsViewer1.Zoom = ZoomVal
    End Sub

    Public Sub SetBestFit() Implements IDocViewer.SetBestFit
        MpsViewer1.ZoomMode = MpsZoomMode.MPSBestFit
    End Sub

    Public Sub SetFitToWidth() Implements IDocViewer.SetFitToWidth
        MpsViewer1.ZoomMode = MpsZoomMode.MPSFitToWidth
    End Sub

    Public Sub SetFitToHight() Implements IDocViewer.SetFitToHight
        MpsViewer1.ZoomMode = MpsZoomMode.MPSFitToHeight
    End Sub

    ''' <summary>
    ''' The table that the training table modes highlight (rows, cells, columns).
    ''' </summary>
    Public Sub SetTable(ByVal oTable As CscXDocTable) Implements IDocViewer.SetTable
        ' The table is only stored here; no zones are drawn until a table highlight mode uses it.
        m_oTable = oTable
    End Sub

    Public Sub SetContrastedHighlighting(ByVal bContrastedHighlighting As Boolean) Implements IDocViewer.SetContrastedHighlighting
        m_bContrastedHighlighting = bContrastedHighlighting
    End Sub

    ''' <summary>The page shown, counted from 0 as the document's pages are.</summary>
    Public Function GetCurrentPage() As Integer Implements IDocViewer.GetCurrentPage
        Return m_CurrentPage
    End Function

    Public Function GetPageCount() As Integer Implements IDocViewer.GetPageCount
        ' Returning 0 without a document keeps the Goto methods and PageCount harmless when no
        ' document is set.
        If m_oXDoc Is Nothing Then Return 0
        Return m_oXDoc.CDoc.Pages.Count
    End Function
#End Region

#Region "IDocumentViewer"
    Public Property HighlightMode As eHighlightMode Implements IDocumentViewer.HighlightMode
        Get
            Return m_HighlightMode
        End Get
        Set(ByVal value As eHighlightMode)
            ' HighlightModeChanged is raised only on a real change, so setting the same mode twice
            ' raises it once.
            If value <> m_HighlightMode Then
                m_HighlightMode = value
                RaiseEvent HighlightModeChanged(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property and those below it up to ReturnWords only store and return their backing
    ''' values; none of them redraws the viewer or raises an event.
    ''' </summary>
    Public Property LocatorHighlightMode As eLocatorHighlightMode Implements IDocumentViewer.LocatorHighlightMode
        Get
            Return m_LocatorHighlightMode
        End Get
        Set(ByVal value As eLocatorHighlightMode)
            m_LocatorHighlightMode = value
        End Set
    End Property

    Public Property HighlightKeywords As Boolean Implements IDocumentViewer.HighlightKeywords
        Get
            Return _HighlightKeywords
        End Get
        Set(ByVal value As Boolean)
            _HighlightKeywords = value
        End Set
    End Property

    Public Property CurrentLocatorIndex As Integer Implements IDocumentViewer.CurrentLocatorIndex
        Get
            Return m_CurrentLocatorIndex
        End Get
        Set(ByVal value As Integer)
            m_CurrentLocatorIndex = value
        End Set
    End Property

    Public Property CurrentAlternativeIndex As Integer Implements IDocumentViewer.CurrentAlternativeIndex
        Get
            Return m_CurrentAlternativeIndex
        End Get
        Set(ByVal value As Integer)
            m_CurrentAlternativeIndex = value
        End Set
    End Property

    Public Property CurrentAlternativeSubFieldIndex As Integer Implements IDocumentViewer.CurrentAlternativeSubFieldIndex
        Get
            Return m_CurrentAlternativeSubFieldIndex
        End Get
        Set(ByVal value As Integer)
            m_CurrentAlternativeSubFieldIndex = value
        End Set
    End Property

    Public Property ShowAllAlternatives As Boolean Implements IDocumentViewer.ShowAllAlternatives
        Get
            Return m_bShowAllAlternatives
        End Get
        Set(ByVal value As Boolean)
            m_bShowAllAlternatives = value
        End Set
    End Property

    Public Property ZoneInformation As IDocumentViewer.eZoneInformation Implements IDocumentViewer.ZoneInformation
        Get
            Return m_ZoneInformation
        End Get
        Set(ByVal value As IDocumentViewer.eZoneInformation)
            m_ZoneInformation = value
        End Set
    End Property

    Public Property CurrentFieldIndex As Integer Implements IDocumentViewer.CurrentFieldIndex
        Get
            Return m_CurrentFieldIndex
        End Get
        Set(ByVal value As Integer)
            m_CurrentFieldIndex = value
        End Set
    End Property

    Public Property CurrentTableRowIndex As Integer Implements IDocumentViewer.CurrentTableRowIndex
        Get
            Return _CurrentTableRowIndex
        End Get
        Set(ByVal value As Integer)
            _CurrentTableRowIndex = value
        End Set
    End Property

    Public Property ContrastedHighlighting As Boolean Implements IDocumentViewer.ContrastedHighlighting
        Get
            Return m_ContrastedHighlighting
        End Get
        Set(ByVal value As Boolean)
            m_ContrastedHighlighting = value
        End Set
    End Property

    Public Property ReturnWords As Boolean Implements IDocumentViewer.ReturnWords
        Get
            Return m_bReturnWords
        End Get
        Set(ByVal value As Boolean)
            m_bReturnWords = value
        End Set
    End Property

    Public ReadOnly Property CurrentDisplayPage As Integer Implements IDocumentViewer.CurrentDisplayPage
        Get
            ' DisplayXDocPage sets this and m_CurrentPage to the same value, so both name the page
            ' shown.
            Return m_CurrentDisplayPage
        End Get
    End Property

    Public ReadOnly Property PageCount As Integer Implements IDocumentViewer.PageCount
        Get
            Return GetPageCount()
        End Get
    End Property

    ''' <summary>
    ''' Shows a page of the document (-1: the page shown). The image is loaded again only for
    ''' another page or when bLoadImage asks for it; the page buttons of the container follow.
    ''' </summary>
    Public Sub DisplayXDocPage(ByVal PageNr As Integer, Optional ByVal bLoadImage As Boolean = False) Implements IDocumentViewer.DisplayXDocPage
        If m_oXDoc Is Nothing Then Return
        Dim nPages As Integer = m_oXDoc.CDoc.Pages.Count
        ' A document without pages leaves the page state and the zones unchanged.
        If nPages = 0 Then Return
        ' Any negative number, not only -1, means the page already shown.
        If PageNr < 0 Then PageNr = m_CurrentDisplayPage
        ' An index past the end is clamped, e.g. 7 on a 3-page document shows page 2.
        If PageNr >= nPages Then PageNr = nPages - 1
        ' The image is loaded when forced, when the page changes, or when the viewer has no
        ' document yet; otherwise the zones already on the page are kept.
        If bLoadImage OrElse PageNr <> m_CurrentDisplayPage OrElse MpsViewer1.Document Is Nothing Then
            ' Zones belong to the page they were drawn on, so they are cleared before another
            ' image is shown.
            MpsViewer1.Zones.Clear()
            MpsViewer1.ShowPageImage(m_oXDoc, PageNr)
            ' DpiChanged is raised only when the viewer's document is a CscImage, carrying its
            ' resolutions.
            Dim oImage As Galtarix.Cascade.Image.CscImage = TryCast(MpsViewer1.Document, Galtarix.Cascade.Image.CscImage)
            If oImage IsNot Nothing Then RaiseEvent DpiChanged(oImage.XResolution, oImage.YResolution)
        End If
        m_CurrentDisplayPage = PageNr
        m_CurrentPage = PageNr
        ' The arguments are the page, then twice whether a previous page exists and whether a next
        ' one does; page 0 of 3 gives (0, False, True, False, True).
        RaiseEvent PageNrChanged(PageNr, PageNr > 0, PageNr < nPages - 1, PageNr > 0, PageNr < nPages - 1)
    End Sub

    Public Sub SetViewerObserver(ByVal ViewerObserver As IViewerObserver, ByVal AllowEdit As Boolean) Implements IDocumentViewer.SetViewerObserver
        m_ViewerObserver = ViewerObserver
        ' The single AllowEdit flag switches inserting, deleting, moving and resizing zones
        ' together.
        MpsViewer1.AllowInsert = AllowEdit
        MpsViewer1.AllowDeletion = AllowEdit
        MpsViewer1.AllowMove = AllowEdit
        MpsViewer1.AllowResize = AllowEdit
    End Sub

    Public Function GetViewer() As AxMpsViewer Implements IDocumentViewer.GetViewer
        Return MpsViewer1
    End Function

    Public Sub SetSubfieldColors(ByVal Colors As List(Of Color)) Implements IDocumentViewer.SetSubfieldColors
        m_SubfieldColors = Colors
    End Sub

    ''' <summary>
    ''' s is "R:G:B:" followed by rectangles "page;left;top;width;height;label" joined by "|"; the
    ''' rectangles of the page shown are drawn in that colour.
    ''' </summary>
    Public Sub HighlightSpecialRects(ByVal s As String) Implements IDocumentViewer.HighlightSpecialRects
        ' Example: "255:0:0:0;10;20;30;40;Total|1;5;5;50;10" gives the colour RGB(255,0,0), with a
        ' rectangle labelled Total on page 0 and an unlabelled one on page 1.
        Dim parts As String() = If(s, "").Split(":"c)
        ' Without at least a colour and a rectangle part, nothing is drawn.
        If parts.Length < 4 Then Return
        ' CInt raises an exception for a colour part that is not a number.
        Dim color As UInteger = Convert.ToUInt32(RGB(CInt(parts(0)), CInt(parts(1)), CInt(parts(2))))
        For Each rect As String In parts(3).Split("|"c)
            Dim v As String() = rect.Split(";"c)
            ' Pieces with fewer than five values, such as an empty piece after a trailing "|", and
            ' rectangles of other pages are skipped.
            If v.Length < 5 OrElse CInt(v(0)) <> m_CurrentDisplayPage Then Continue For
            Dim z As MpsSelectionZone = MpsViewer1.Zones.Append(CInt(v(1)), CInt(v(2)), CInt(v(3)), CInt(v(4)), If(v.Length > 5, v(5), ""))
            z.BackgroundColor = color
            z.Transparent = True
            ' A LongTag below 0 fails CheckZone, so these rectangles can never be taken into a
            ' field as words.
            z.LongTag = -2
        Next
    End Sub

    Public Sub ResetHighlighting() Implements IDocumentViewer.ResetHighlighting
        ' The mode is reset through the field rather than the HighlightMode property, so
        ' HighlightModeChanged is not raised here.
        MpsViewer1.Zones.Clear()
        m_HighlightMode = eHighlightMode.hmNothing
    End Sub
#End Region

#Region "IDocumentViewerProperties"
    Public Function GetWindowVisible() As Boolean Implements IDocumentViewerProperties.GetWindowVisible
        ' Each getter starts from the control's own value, raises the matching event with it, and
        ' returns the variable as it stands after the handlers ran.
        Dim bVisible As Boolean = Visible
        RaiseEvent OnGetWindowVisible(bVisible)
        Return bVisible
    End Function

    Public Sub SetWindowVisible(ByVal bVal As Boolean) Implements IDocumentViewerProperties.SetWindowVisible
        ' Each setter only raises the event; moving or showing the window is left to whoever
        ' handles it.
        RaiseEvent OnSetWindowVisible(bVal)
    End Sub

    Public Function GetWindowLeft() As Integer Implements IDocumentViewerProperties.GetWindowLeft
        Dim nValue As Integer = Left
        RaiseEvent OnGetWindowLeft(nValue)
        Return nValue
    End Function

    Public Sub SetWindowLeft(ByVal nVal As Integer) Implements IDocumentViewerProperties.SetWindowLeft
        RaiseEvent OnSetWindowLeft(nVal)
    End Sub

    Public Function GetWindowTop() As Integer Implements IDocumentViewerProperties.GetWindowTop
        Dim nValue As Integer = Top
        RaiseEvent OnGetWindowTop(nValue)
        Return nValue
    End Function

    Public Sub SetWindowTop(ByVal nVal As Integer) Implements IDocumentViewerProperties.SetWindowTop
        RaiseEvent OnSetWindowTop(nVal)
    End Sub

    Public Function GetWindowWidth() As Integer Implements IDocumentViewerProperties.GetWindowWidth
        Dim nValue As Integer = Width
        RaiseEvent OnGetWindowWidth(nValue)
        Return nValue
    End Function

    Public Sub SetWindowWidth(ByVal nVal As Integer) Implements IDocumentViewerProperties.SetWindowWidth
        RaiseEvent OnSetWindowWidth(nVal)
    End Sub

    Public Function GetWindowHeight() As Integer Implements IDocumentViewerProperties.GetWindowHeight
        Dim nValue As Integer = Height
        RaiseEvent OnGetWindowHeight(nValue)
        Return nValue
    End Function

    Public Sub SetWindowHeight(ByVal nVal As Integer) Implements IDocumentViewerProperties.SetWindowHeight
        RaiseEvent OnSetWindowHeight(nVal)
    End Sub
#End Region
End Class
