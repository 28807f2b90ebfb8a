' A user control that edits a set of locator regions in two linked views: rows in an Infragistics
' grid and selection zones drawn on a document viewer. Grid row i, region i and viewer zone i are
' kept at the same index, so adding, deleting or selecting in one view is mirrored into the other
' and into the CscLocatorRegions object. Each coordinate is held in millimetres or as a fraction
' of the image size, and a negative left or top anchors the region to the right or bottom edge.
' Callers first call Init, then Activate to register as viewer observer and draw the zones, and
' Deactivate to detach. The m_bEditing flag stops the control's own changes from being handled
' again as user edits, and every user change raises Changed.
Imports System.Drawing
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Transformation.Shared.Interops

Public Class ctlLocatorRegions
    Implements IViewerObserver

    ''' <summary>
    ''' Parameterless delegate for Changed; listeners get no detail and must reread the regions
    ''' object to see what changed.
    ''' </summary>
    Public Delegate Sub ChangedEventHandler()
    Public Event Changed As ChangedEventHandler

    Private m_DocView As IDocumentViewer = Nothing
    Private m_Viewer As AxMpsViewer = Nothing
    ''' <summary>
    ''' Image and region list are held through ComReleaser wrappers; the Image and Regions
    ''' properties below unwrap them through .Com for every use.
    ''' </summary>
    Private m_Image As ComReleaser(Of CscImage)
    ''' <summary>
    ''' Re-entrancy guard: while True, viewer observer callbacks, grid handlers and checkbox
    ''' handlers ignore events, so zones, rows and check states set by this code are not written
    ''' back to Regions.
    ''' </summary>
    Private m_bEditing As Boolean

    ''' <summary>
    ''' Set in Load and cleared in Disposed; RegionsCheck does nothing until it is True, so row
    ''' colouring done during Init before the control loads is skipped.
    ''' </summary>
    Private m_bLoaded As Boolean

    Private m_Regions As ComReleaser(Of CscLocatorRegions)

    Private ReadOnly Property Image() As CscImage
        Get
            Return m_Image.Com
        End Get
    End Property
    Private ReadOnly Property Regions() As CscLocatorRegions
        Get
            Return m_Regions.Com
        End Get
    End Property

    ''' <summary>
    ''' Zero-based index of the page shown in the viewer, compared against 0 and m_PageCount - 1 to
    ''' work out whether it is the first, middle or last page.
    ''' </summary>
    Private m_PageCurrent As Integer = 0
    Private m_PageCount As Integer = 0
    ''' <summary>
    ''' True between Activate and Deactivate; grid edits and selection are pushed to viewer zones
    ''' only while it is set.
    ''' </summary>
    Private m_bActive As Boolean = False

    ''' <summary>
    ''' True only between BeforeExitEditMode and AfterExitEditMode, so AfterCellUpdate acts on
    ''' values the user commits from an editor and not on values the code writes into cells.
    ''' </summary>
    Private m_bCellEditing As Boolean = False

    ''' <summary>
    ''' Localized page texts serve both as grid display values and as keys in StringToPages and
    ''' Regioncheck, so matching is done on the exact text.
    ''' </summary>
    Private m_TextPageAll As String
    Private m_TextPageFirst As String
    Private m_TextPageFirstLast As String
    Private m_TextPageMiddle As String
    Private m_TextPageLast As String
    Private m_TextPageNone As String

    ''' <summary>
    ''' Zone colours: red borders mean the background is excluded, green that it is included; light
    ''' grey fills every zone.
    ''' </summary>
    Private ReadOnly ColorZoneRed As UInteger = CType(RGB(180, 0, 0), UInteger)
    Private ReadOnly ColorZoneGreen As UInteger = CType(RGB(0, 180, 0), UInteger)
    Private ReadOnly ColorZoneGreyLight As UInteger = CType(RGB(180, 180, 180), UInteger)
    ''' <summary>
    ''' Grid text colours: black for regions whose pages overlap the active pages, grey for the
    ''' others.
    ''' </summary>
    Private ReadOnly ColorTreeBlack As Color = color.FromArgb(0, 0, 0)
    Private ReadOnly ColorTreeGrey As Color = color.FromArgb(128, 128, 128)

    Public Sub New()
        ' m_bEditing is held True during InitializeComponent so the designer's initial check and
        ' option values do not reach handlers that write to Regions, which is still unset here.
        m_bEditing = True
        InitializeComponent()
        m_bEditing = False
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = System.Drawing.Color.Transparent
        ' LocalizeControls must run before GridZonesInit because the page dropdown list is built
        ' from the m_TextPage strings it fills in.
        LocalizeControls()
        GridZonesInit()
        modColorLabel.RefreshUltraWinGrid(GridZones)
    End Sub

    ''' <summary>
    ''' A Nothing DocView leaves the control without viewer or image, so it edits regions in the
    ''' grid only; LocatorRegions is expected to be a live object because it is wrapped and read
    ''' right away.
    ''' </summary>
    Public Sub Init(DocView As IDocumentViewer, LocatorRegions As CscLocatorRegions, Optional showRegions As Boolean = True)
        m_DocView = DocView

        If (m_DocView Is Nothing) Then
            m_Viewer = Nothing
            m_Image = Nothing
        Else
            m_Viewer = m_DocView.GetViewer()
            ' The document image may be absent even when a viewer exists; m_Image is then cleared,
            ' and every pixel conversion returns 0 and the zone drawing is skipped.
            If m_Viewer.DocumentImage Is Nothing Then
                m_Image = Nothing
            Else
                m_Image = GetImage(m_Viewer.DocumentImage).WrapComObject()
            End If
        End If

        ' With showRegions False the region grid, its group box and the insert and delete buttons
        ' are hidden, leaving only the page and background settings visible.
        If Not showRegions Then
            GroupBox2.Visible = False
            btnDelete.Visible = False
            btnInsert.Visible = False
            GridZones.Visible = False
        End If

        m_Regions = LocatorRegions.WrapComObject()
        ' Rebuilds the grid, the page check boxes and the background option from the new region
        ' set.
        GridZones_ImportFromRegions()
    End Sub
    ''' <summary>
    ''' Fetches the image again because it may have changed since Init, reads the current page,
    ''' draws the zones and only then registers this control as the viewer observer.
    ''' </summary>
    Public Sub Activate()
        m_bActive = True
        If Not m_DocView Is Nothing Then
            If Not m_Viewer Is Nothing AndAlso Not m_Viewer.DocumentImage Is Nothing Then
                m_Image = GetImage(m_Viewer.DocumentImage).WrapComObject()
            Else
                m_Image = Nothing
            End If
            m_PageCurrent = m_DocView.CurrentDisplayPage
            m_PageCount = m_DocView.PageCount
            Viewer_ShowZones()
            m_DocView.SetViewerObserver(Me, True)
        End If
    End Sub
    ''' <summary>
    ''' Clears the viewer zones and unregisters the observer, so edits in the viewer no longer reach
    ''' Regions until Activate is called again.
    ''' </summary>
    Public Sub Deactivate()
        m_bActive = False
        Viewer_HideZones()
        If Not m_DocView Is Nothing Then
            m_DocView.SetViewerObserver(Nothing, False)
        End If
    End Sub
    Public Sub ViewerZoneAdded(ZoneIndex As Integer) Implements IViewerObserver.ViewerZoneAdded
        ' Handles only zones the user drew; zones that Viewer_ShowZones or btnInsert append are
        ' filtered out by m_bEditing or by the UserAction check.
        If Not m_bEditing AndAlso m_Viewer.UserAction Then
            Dim MpsSelectionZone As MpsSelectionZone = m_Viewer.Zones(ZoneIndex)
            MpsSelectionZone.Text = My.Resources.ctlLocatorRegions_lng.RegionNameNew
            ' The border colour follows the background option: index 0 (exclude) gives red, index
            ' 1 (include) gives green.
            If optRegion.CheckedIndex = 0 Then
                MpsSelectionZone.BorderColor = ColorZoneRed
            Else
                MpsSelectionZone.BorderColor = ColorZoneGreen
            End If
            MpsSelectionZone.BackgroundColor = ColorZoneGreyLight
            MpsSelectionZone.BorderVisible = True
            ' The drawn zone is stored in millimetres, so the new region starts as four absolute,
            ' positive coordinates.
            Dim left As Integer = PixelToMm(MpsSelectionZone.Left, True)
            Dim top As Integer = PixelToMm(MpsSelectionZone.Top, False)
            Dim width As Integer = PixelToMm(MpsSelectionZone.Width, True)
            Dim height As Integer = PixelToMm(MpsSelectionZone.Height, False)
            Dim i As Integer
            Dim tmp As Int32
            ' Picks the page code, in the encoding PagesToString reads, for the page the zone was
            ' drawn on: page 0 gives 1 (first), the last page gives 4 (last), any other page gives
            ' 2 (middle); on a one-page document page 0 takes the first branch.
            If (m_PageCurrent = 0) Then
                tmp = 1
            ElseIf (m_PageCurrent = (m_PageCount - 1)) Then
                tmp = 4
            Else
                tmp = 2
            End If
            i = Regions.AddRegion(My.Resources.ctlLocatorRegions_lng.RegionNameNew, left, top, width, height, 0, tmp)
            ' Adds the matching grid row at the end, which keeps row indices in line with the new
            ' region's index.
            GridZones_UpdateFromRegion(i, True)
            m_Viewer.Zones.SelectZone(ZoneIndex, True)
            Regioncheck(ZoneIndex, GridZones.Rows(ZoneIndex).Cells(1).Text)
            ' Visibility and border style are set again so the new zone follows the page rules at
            ' once.
            Viewer_UpdateVisibility()
            RaiseEvent Changed()
        End If
    End Sub
    ''' <summary>
    ''' A move changes only the origin, so only left and top are written back from the zone.
    ''' </summary>
    Public Sub ViewerZoneMoved(ZoneIndex As Integer) Implements IViewerObserver.ViewerZoneMoved
        If Not m_bEditing Then
            UpdateFromZone(ZoneIndex, True, True, False, False)
            RaiseEvent Changed()
        End If
    End Sub
    ''' <summary>
    ''' A resize can move the left or top edge as well as the size, so all four values are written
    ''' back.
    ''' </summary>
    Public Sub ViewerZoneResized(ZoneIndex As Integer) Implements IViewerObserver.ViewerZoneResized
        If Not m_bEditing Then
            UpdateFromZone(ZoneIndex, True, True, True, True)
            RaiseEvent Changed()
        End If
    End Sub
    Public Sub ViewerZoneDeleted(ZoneIndex As Integer) Implements IViewerObserver.ViewerZoneDeleted
        ' An index of -1 is ignored; otherwise the grid row and the region are removed at the same
        ' index, and the zones are redrawn so the zone indices match again.
        If Not m_bEditing AndAlso ZoneIndex <> -1 Then
            GridZones.Rows(ZoneIndex).Delete(False)
            Regions.RemoveRegion(ZoneIndex)
            Viewer_ShowZones()
            RaiseEvent Changed()
        End If
    End Sub
    Public Sub ViewerZoneSelected(ZoneIndex As Integer, bSelected As Boolean) Implements IViewerObserver.ViewerZoneSelected
        If Not m_bEditing Then
            ' m_bEditing is raised while the grid row is activated and selected so that
            ' GridZones_AfterSelectChange does not send the selection back to the viewer.
            m_bEditing = True
            If bSelected Then
                GridZones.Rows(ZoneIndex).Activate()
            End If
            GridZones.Rows(ZoneIndex).Selected = bSelected
            m_bEditing = False
        End If
    End Sub
    ''' <summary>
    ''' The image is refreshed even while editing, so later pixel conversions use the new resolution
    ''' and size; the zones are redrawn only when no edit is in progress.
    ''' </summary>
    Public Sub ViewerImageChanged() Implements IViewerObserver.ViewerImageChanged
        If Not m_Viewer Is Nothing AndAlso Not m_Viewer.DocumentImage Is Nothing Then
            m_Image = GetImage(m_Viewer.DocumentImage).WrapComObject()
        Else
            m_Image = Nothing
        End If
        If Not m_bEditing Then
            Viewer_ShowZones()
        End If
    End Sub

    Public Sub ViewerPageChanged(PageCurrent As Integer, PageCount As Integer) Implements IViewerObserver.ViewerPageChanged
        ' The page index and count are stored before the visibility update, which reads them to
        ' choose the page flag.
        m_PageCurrent = PageCurrent
        m_PageCount = PageCount
        If Not m_bEditing Then
            Viewer_UpdateVisibility()
            Viewer_ShowZones()
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen parts of the zone at ZoneIndex into the region at the same index, keeping
    ''' each axis in its current unit. A percent width is stored as a fraction, for example 620 px
    ''' on an image 2480 px wide gives 0.25. The sign of the existing left or top decides the
    ''' anchor, so a right- or bottom-anchored region stays anchored to that edge after the edit.
    ''' </summary>
    Private Sub UpdateFromZone(ZoneIndex As Int32, bLeft As Boolean, bTop As Boolean, bWidth As Boolean, bHeight As Boolean)
        Dim MpsSelectionZone As MpsSelectionZone = m_Viewer.Zones(ZoneIndex)
        Dim LocatorRegion As CscLocatorRegion = Regions.GetRegion(ZoneIndex)
        If bWidth Then
            If LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTW) Then
                LocatorRegion.Width = MpsSelectionZone.Width / Image.Width
            Else
                LocatorRegion.Width = PixelToMm(MpsSelectionZone.Width, True)
            End If
        End If
        If bHeight Then
            If LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTH) Then
                LocatorRegion.Height = MpsSelectionZone.Height / Image.Height
            Else
                LocatorRegion.Height = PixelToMm(MpsSelectionZone.Height, False)
            End If
        End If
        If bLeft Then
            If LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTX) Then
                ' Right-anchored percent case: the value is the zone's right edge as a fraction
                ' minus 1. For an image 2000 px wide with a zone at 1500 px that is 300 px wide,
                ' this gives 1800 / 2000 - 1 = -0.1; MmOrPercentToPixelLT turns that back into
                ' 1500.
                If LocatorRegion.Left >= 0 Then
                    LocatorRegion.Left = MpsSelectionZone.Left / Image.Width
                Else
                    LocatorRegion.Left = (MpsSelectionZone.Left + MpsSelectionZone.Width) / Image.Width - 1
                End If
            Else
                If LocatorRegion.Left >= 0 Then
                    LocatorRegion.Left = PixelToMm(MpsSelectionZone.Left, True)
                Else
                    ' Right-anchored millimetre case: the offset in pixels of the zone's right
                    ' edge from the image's right edge, negative or zero, is converted to
                    ' millimetres.
                    LocatorRegion.Left = PixelToMm(MpsSelectionZone.Left + MpsSelectionZone.Width - Image.Width, True)
                End If
            End If
        End If
        If bTop Then
            If LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTY) Then
                If LocatorRegion.Top >= 0 Then
                    LocatorRegion.Top = MpsSelectionZone.Top / Image.Height
                Else
                    LocatorRegion.Top = (MpsSelectionZone.Top + MpsSelectionZone.Height) / Image.Height - 1
                End If
            Else
                If LocatorRegion.Top >= 0 Then
                    LocatorRegion.Top = PixelToMm(MpsSelectionZone.Top, False)
                Else
                    LocatorRegion.Top = PixelToMm(MpsSelectionZone.Top + MpsSelectionZone.Height - Image.Height, False)
                End If
            End If
        End If
        ' The row is refreshed in place (IsNew False) so the grid shows the new values in their
        ' units.
        GridZones_UpdateFromRegion(ZoneIndex, False)
    End Sub

    Private Sub LocalizeControls()
        optRegion.Items(0).DisplayText = My.Resources.ctlLocatorRegions_lng.OptRegionIncludeAll
        optRegion.Items(1).DisplayText = My.Resources.ctlLocatorRegions_lng.OptRegionExcludeAll

        m_TextPageAll = My.Resources.ctlLocatorRegions_lng.PageAll
        m_TextPageFirst = My.Resources.ctlLocatorRegions_lng.PageFirst
        m_TextPageMiddle = My.Resources.ctlLocatorRegions_lng.PageMiddle
        m_TextPageLast = My.Resources.ctlLocatorRegions_lng.PageLast
        m_TextPageFirstLast = My.Resources.ctlLocatorRegions_lng.PageFirst_Last
        m_TextPageNone = My.Resources.ctlLocatorRegions_lng.PageNone
    End Sub

    'Grid/Tree consistency code
    Private Function OnlyRowSelected() As Boolean
        Dim Rows As Infragistics.Win.UltraWinGrid.SelectedRowsCollection = GridZones.Selected.Rows
        Dim Cells As Infragistics.Win.UltraWinGrid.SelectedCellsCollection = GridZones.Selected.Cells
        Dim Columns As Infragistics.Win.UltraWinGrid.SelectedColsCollection = GridZones.Selected.Columns
        Return Rows.Count > 0 And Cells.Count = 0 And Columns.Count = 0
    End Function
    Private Sub RedirectDeleteKeyOnGrid(sender As Object, e As KeyEventArgs) Handles GridZones.KeyDown
        ' The grid's own row deletion is suppressed and btnDelete_Click is run instead, so region,
        ' zone and row are removed together.
        If OnlyRowSelected() AndAlso e.KeyCode = Keys.Delete Then
            e.SuppressKeyPress = True
            btnDelete_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub GridZones_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles GridZones.InitializeLayout
        e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    End Sub

    'GridRegions Code
    Private Sub GridZonesInit()
        GridZones.DisplayLayout.Bands(0).Columns(0).Header.Caption = My.Resources.ctlLocatorRegions_lng.GridZonesHeaderName
        GridZones.DisplayLayout.Bands(0).Columns(1).Header.Caption = My.Resources.ctlLocatorRegions_lng.GridZonesHeaderPage
        GridZones.DisplayLayout.Bands(0).Columns(2).Header.Caption = My.Resources.ctlLocatorRegions_lng.GridZonesHeaderLeft
        GridZones.DisplayLayout.Bands(0).Columns(3).Header.Caption = My.Resources.ctlLocatorRegions_lng.GridZonesHeaderTop
        GridZones.DisplayLayout.Bands(0).Columns(4).Header.Caption = My.Resources.ctlLocatorRegions_lng.GridZonesHeaderWidth
        GridZones.DisplayLayout.Bands(0).Columns(5).Header.Caption = My.Resources.ctlLocatorRegions_lng.GridZonesHeaderHeight

        ' Page dropdown entries are the localized page texts; a pick is converted back to a code
        ' by StringToPages in GridZones_AfterCellUpdate.
        Dim m_ValueListPage As Infragistics.Win.ValueList = New Infragistics.Win.ValueList()
        m_ValueListPage.ValueListItems.Add(m_TextPageAll)
        m_ValueListPage.ValueListItems.Add(m_TextPageFirst)
        m_ValueListPage.ValueListItems.Add(m_TextPageMiddle)
        m_ValueListPage.ValueListItems.Add(m_TextPageLast)
        m_ValueListPage.ValueListItems.Add(m_TextPageFirstLast)
        m_ValueListPage.ValueListItems.Add(m_TextPageNone)

        GridZones.DisplayLayout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        GridZones.DisplayLayout.Bands(0).Columns(1).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        GridZones.DisplayLayout.Bands(0).Columns(1).ValueList = m_ValueListPage

        ' Coordinate columns use an editable dropdown: the user may type a value or pick from the
        ' list that GridZones_BeforeCellActivate builds for the cell when it activates.
        GridZones.DisplayLayout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
        GridZones.DisplayLayout.Bands(0).Columns(2).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        GridZones.DisplayLayout.Bands(0).Columns(3).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
        GridZones.DisplayLayout.Bands(0).Columns(3).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        GridZones.DisplayLayout.Bands(0).Columns(4).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
        GridZones.DisplayLayout.Bands(0).Columns(4).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        GridZones.DisplayLayout.Bands(0).Columns(5).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
        GridZones.DisplayLayout.Bands(0).Columns(5).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        GridZones.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub
    ''' <summary>
    ''' Writes one region into the grid, adding a row when IsNew is True or overwriting row Index
    ''' otherwise. A percent value is a fraction formatted with "0.00%", so 0.25 shows as "25.00%";
    ''' a millimetre value shows as the number followed by " mm", for example "12 mm". The cell
    ''' texts this produces are what StringToMmOrPercent reads back later.
    ''' </summary>
    Private Sub GridZones_UpdateFromRegion(Index As Int32, IsNew As Boolean)
        Dim LocatorRegion As CscLocatorRegion = Regions.GetRegion(Index)
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        If IsNew Then
            Row = GridZones.DisplayLayout.Bands(0).AddNew
        Else
            Row = GridZones.Rows(Index)
        End If
        Row.Cells(0).Value = LocatorRegion.Name
        Row.Cells(1).Value = PagesToString(LocatorRegion.Pages)
        If LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTX) Then
            Row.Cells(2).Value = LocatorRegion.Left.ToString("0.00%")
        Else
            Row.Cells(2).Value = LocatorRegion.Left & " mm"
        End If
        If LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTY) Then
            Row.Cells(3).Value = LocatorRegion.Top.ToString("0.00%")
        Else
            Row.Cells(3).Value = LocatorRegion.Top & " mm"
        End If
        If LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTW) Then
            Row.Cells(4).Value = LocatorRegion.Width.ToString("0.00%")
        Else
            Row.Cells(4).Value = LocatorRegion.Width & " mm"
        End If
        If LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTH) Then
            Row.Cells(5).Value = LocatorRegion.Height.ToString("0.00%")
        Else
            Row.Cells(5).Value = LocatorRegion.Height & " mm"
        End If

        ' Commits the cell values into the grid's data source straight away.
        GridZones.UpdateData()
    End Sub
    ''' <summary>
    ''' Colours one row black when its page text overlaps the checked active pages and grey when it
    ''' does not. With All checked any page text but None matches; for example with only First
    ''' checked a row showing Last turns grey, while First/Last or All stays black.
    ''' </summary>
    Private Sub Regioncheck(ByVal Index As Integer, ByVal Page As String)
        Dim i As Integer
        If (chkAll.Checked And Page <> m_TextPageNone) Or
        (chkFirst.Checked And (Page = m_TextPageFirst Or Page = m_TextPageFirstLast Or Page = m_TextPageAll)) Or
        (chkMiddle.Checked And (Page = m_TextPageMiddle Or Page = m_TextPageAll)) Or
        (chkLast.Checked And (Page = m_TextPageLast Or Page = m_TextPageFirstLast Or Page = m_TextPageAll)) Then
            With GridZones.Rows(Index)
                For i = 0 To 5
                    .Cells(i).Appearance.ForeColor = ColorTreeBlack
                Next
            End With
        Else
            With GridZones.Rows(Index)
                For i = 0 To 5
                    .Cells(i).Appearance.ForeColor = ColorTreeGrey
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Recolours every row from its page cell text and, when active, refreshes the zone borders,
    ''' which depend on the same active pages.
    ''' </summary>
    Private Sub RegionsCheck()
        If m_bLoaded Then
            Dim i As Integer
            For i = 0 To GridZones.Rows.Count - 1
                Regioncheck(i, GridZones.Rows(i).Cells(1).Text)
            Next i
            If m_bActive Then
                Viewer_UpdateVisibility()
            End If
        End If
    End Sub

    ''' <summary>
    ''' m_bEditing stays True for the whole import so that setting the check boxes and the option
    ''' does not write back to Regions or raise Changed.
    ''' </summary>
    Private Sub GridZones_ImportFromRegions()
        m_bEditing = True
        Dim i As Integer
        ' Rows are deleted from the end so that the indices not yet visited stay valid.
        For i = GridZones.Rows.Count - 1 To 0 Step -1
            GridZones.Rows(i).Delete()
        Next i
        Dim tmp As Int32 = Regions.ActivePages
        ' 255 means all pages; any other value is read bit by bit, 1 for first, 2 for middle, 4
        ' for last, so 5 checks First and Last.
        If (tmp = 255) Then
            chkAll.Checked = True
        Else
            chkAll.Checked = False
            chkFirst.Checked = (Regions.ActivePages And 1) > 0
            chkMiddle.Checked = (Regions.ActivePages And 2) > 0
            chkLast.Checked = (Regions.ActivePages And 4) > 0
        End If
        If Regions.GetBackgroundAccessibility() = CscLocatorRegionBackgroundType.CSC_LOC_REGION_BACKGROUND_TYPE_EXCLUDE Then
            optRegion.CheckedIndex = 0
        Else
            optRegion.CheckedIndex = 1
        End If
        For i = 0 To Regions.GetRegionCount - 1
            GridZones_UpdateFromRegion(i, True)
        Next i
        RegionsCheck()
        m_bEditing = False
    End Sub

    ''' <summary>
    ''' Maps a page code to its display text: 1 first, 2 middle, 4 last, 5 first and last, 255 all;
    ''' any other code, including 0 or mixes such as 3, shows as None.
    ''' </summary>
    Private Function PagesToString(Pages As Integer) As String
        Dim s As String

        Select Case Pages
            Case 1 : s = m_TextPageFirst
            Case 5 : s = m_TextPageFirstLast
            Case 2 : s = m_TextPageMiddle
            Case 4 : s = m_TextPageLast
            Case 255 : s = m_TextPageAll
            Case Else : s = m_TextPageNone
        End Select

        PagesToString = s
    End Function
    ''' <summary>
    ''' Inverse of PagesToString, matched on exact text; unknown text gives 0, the code for None.
    ''' </summary>
    Private Function StringToPages(s As String) As Integer
        Select Case s
            Case m_TextPageFirst : StringToPages = 1
            Case m_TextPageFirstLast : StringToPages = 5
            Case m_TextPageMiddle : StringToPages = 2
            Case m_TextPageLast : StringToPages = 4
            Case m_TextPageAll : StringToPages = 255
            Case Else : StringToPages = 0
        End Select
    End Function

    ''' <summary>
    ''' Builds the dropdown for a coordinate cell: the current value, then the same value in the
    ''' other unit when an image is loaded, then fixed percentages. With a 300 dpi image 2480 px
    ''' wide, 20.00% becomes 0.2 * PixelToMm(2480) = 0.2 * 210 = "42 mm", and "42 mm" becomes 496 px
    ''' / 2480 = "20.00%".
    ''' </summary>
    Private Function CreateValueList(s As String, bDirectionX As Boolean) As Infragistics.Win.ValueList
        Dim l As Infragistics.Win.ValueList
        Dim t As Double
        Dim d As Double
        Dim bIsPercent As Boolean
        l = New Infragistics.Win.ValueList
        t = StringToMmOrPercent(s, bIsPercent)
        If bIsPercent Then
            l.ValueListItems.Add(t.ToString("0.00%"))
            If Not m_Image Is Nothing Then
                ' The percent-to-millimetre equivalent is taken from the image size in
                ' millimetres, so it carries the rounding of PixelToMm.
                l.ValueListItems.Add((t * PixelToMm(If(bDirectionX, Image.Width, Image.Height), bDirectionX)).ToString("0 mm"))
            End If
        Else
            l.ValueListItems.Add(t.ToString("0") + " mm")
            If Not m_Image Is Nothing Then
                d = MmOrPercentToPixelWH(t, bDirectionX, bIsPercent) / If(bDirectionX, Image.Width, Image.Height)
                l.ValueListItems.Add(d.ToString("0.00%"))
            End If
        End If
        l.ValueListItems.Add("0%")
        l.ValueListItems.Add("5%")
        l.ValueListItems.Add("10%")
        l.ValueListItems.Add("20%")
        l.ValueListItems.Add("25%")
        l.ValueListItems.Add("50%")
        l.ValueListItems.Add("75%")
        l.ValueListItems.Add("80%")
        l.ValueListItems.Add("90%")
        l.ValueListItems.Add("95%")
        l.ValueListItems.Add("100%")
        CreateValueList = l
    End Function
    ''' <summary>
    ''' Parses a cell text such as "25.00%" or "12 mm". Everything up to the last digit is converted
    ''' as a number, and a failed parse gives 0. A "%" sign sets IsPercent and "mm" in any case
    ''' clears it; with neither, the caller's unit is kept, so typing "12" in a percent column gives
    ''' 0.12. Percent values are divided by 100 and returned as fractions.
    ''' </summary>
    Private Function StringToMmOrPercent(s As String, ByRef IsPercent As Boolean) As Double
        ' LastIndexOfAny treats the string as a set of digit characters; a text without digits
        ' gives -1, so the substring is empty and the parse below falls through to 0.
        Dim l As Integer = s.LastIndexOfAny("0123456789")
        Dim d As Double
        Try
            d = Convert.ToDouble(s.Substring(0, l + 1))
        Catch ex As Exception
            d = 0
        End Try
        If s.IndexOf("%") <> -1 Then
            IsPercent = True
        ElseIf s.ToLower.IndexOf("mm") <> -1 Then
            IsPercent = False
        End If

        If IsPercent Then
            d = d / 100
        End If
        StringToMmOrPercent = d
    End Function
    ''' <summary>
    ''' Converts a width or height to pixels: a fraction times the image dimension, or millimetres
    ''' times the resolution divided by 25.4. For example, 100 mm at 300 dpi is 100 * 11.811 = 1181
    ''' px. Without an image it returns 0.
    ''' </summary>
    Private Function MmOrPercentToPixelWH(d As Double, DirectionX As Boolean, IsPercent As Boolean) As Integer
        If (Image Is Nothing) Then
            Return 0
        End If

        Dim f As Double
        If DirectionX Then
            f = Image.XResolution / 25.4
        Else
            f = Image.YResolution / 25.4
        End If

        If IsPercent Then
            If DirectionX Then
                MmOrPercentToPixelWH = CType(d * Image.Width, Int32)
            Else
                MmOrPercentToPixelWH = CType(d * Image.Height, Int32)
            End If
        Else
            MmOrPercentToPixelWH = CType(d * f, Int32)
        End If
    End Function
    ''' <summary>
    ''' Converts a left or top to pixels. A value of zero or more is measured from the image's left
    ''' or top edge. A negative value is measured from the right or bottom edge, and Length, the
    ''' zone's pixel size on that axis, is subtracted so that the zone's far edge sits at that
    ''' distance from the image edge. For example, a width of 2000, d = -0.1 and Length 300 give
    ''' 2000 - 200 - 300 = 1500.
    ''' </summary>
    Private Function MmOrPercentToPixelLT(d As Double, DirectionX As Boolean, IsPercent As Boolean, Length As Int32) As Integer
        If (Image Is Nothing) Then
            Return 0
        End If

        Dim f As Double
        If DirectionX Then
            f = Image.XResolution / 25.4
        Else
            f = Image.YResolution / 25.4
        End If

        If IsPercent Then
            If DirectionX Then
                If d >= 0 Then
                    MmOrPercentToPixelLT = CType(d * Image.Width, Int32)
                Else
                    MmOrPercentToPixelLT = CType(Image.Width + d * Image.Width - Length, Int32)
                End If
            Else
                If d >= 0 Then
                    MmOrPercentToPixelLT = CType(d * Image.Height, Int32)
                Else
                    MmOrPercentToPixelLT = CType(Image.Height + d * Image.Height - Length, Int32)
                End If
            End If
        Else
            If d >= 0 Then
                MmOrPercentToPixelLT = CType(d * f, Int32)
            Else
                If DirectionX Then
                    MmOrPercentToPixelLT = CType(Image.Width + d * f - Length, Int32)
                Else
                    MmOrPercentToPixelLT = CType(Image.Height + d * f - Length, Int32)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Converts pixels to whole millimetres using 25.4 / resolution per pixel; at 300 dpi, 600 px
    ''' is 50.8 mm and rounds to 51. Returns 0 when no image is loaded.
    ''' </summary>
    Private Function PixelToMm(i As Integer, DirectionX As Boolean) As Integer
        If (Image Is Nothing) Then
            Return 0
        End If

        Dim d As Double
        If DirectionX Then
            d = 25.4 / Image.XResolution
        Else
            d = 25.4 / Image.YResolution
        End If

        PixelToMm = CType(i * d, Int32)
    End Function

    Private Sub GridZones_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GridZones.KeyPress
        If Not GridZones.ActiveCell Is Nothing Then
            ' Enter moves on to the next cell as Tab would; every key press in an active cell then
            ' commits the grid data.
            If e.KeyChar = ChrW(Keys.Return) Then
                GridZones.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
            End If
            GridZones.UpdateData()
        End If
    End Sub
    Private Sub GridZones_AfterSelectChange(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles GridZones.AfterSelectChange
        ' The selection is mirrored only when the control is active, has a viewer and an image,
        ' and the change was not made by this code.
        If Not (m_bEditing Or m_Viewer Is Nothing Or m_Image Is Nothing Or Not m_bActive) Then
            Dim I As Integer
            Dim Index As Integer
            ' Guarded so that the zone-selection notifications this loop may cause do not reach
            ' ViewerZoneSelected.
            m_bEditing = True
            m_Viewer.Zones.DeselectAllZones()
            For I = 0 To GridZones.Selected.Rows.Count - 1
                Index = GridZones.Selected.Rows(I).Index
                m_Viewer.Zones.SelectZone(Index, False)
            Next I
            m_bEditing = False
            GridZones.UpdateData()
        End If
    End Sub
    Private Sub GridZones_BeforeCellActivate(sender As Object, e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles GridZones.BeforeCellActivate
        ' Each coordinate cell gets a fresh dropdown built from its current text; columns 2 and 4
        ' use the horizontal resolution and size, columns 3 and 5 the vertical ones.
        Select Case e.Cell.Column.Index
            Case 2
                e.Cell.ValueList = CreateValueList(e.Cell.Text, True)
            Case 3
                e.Cell.ValueList = CreateValueList(e.Cell.Text, False)
            Case 4
                e.Cell.ValueList = CreateValueList(e.Cell.Text, True)
            Case 5
                e.Cell.ValueList = CreateValueList(e.Cell.Text, False)
        End Select
    End Sub
    Private Sub GridZones_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles GridZones.AfterCellUpdate
        ' Acts only on committed user edits while active, and not on the cell writes made further
        ' down, which run with m_bEditing set.
        If Not (m_bEditing Or Not m_bCellEditing Or Not m_bActive) Then
            Dim MpsSelectionZone As MpsSelectionZone
            ' Without viewer or image only the region is updated; the zone steps below are
            ' skipped.
            If m_Viewer Is Nothing Or m_Image Is Nothing Then
                MpsSelectionZone = Nothing
            Else
                MpsSelectionZone = m_Viewer.Zones.Item(e.Cell.Row.Index)
            End If
            Dim LocatorRegion As CscLocatorRegion = Regions.GetRegion(e.Cell.Row.Index)
            Dim bIsPercent As Boolean
            Dim Left As Integer
            Dim Top As Integer
            Dim Width As Integer
            Dim Height As Integer
            m_bEditing = True
            ' Each case returns early when the parsed value equals the stored one, so Changed is
            ' not raised for edits that change nothing; m_bEditing is cleared before each early
            ' exit.
            Select Case e.Cell.Column.Index
                Case 0
                    If e.Cell.Text = LocatorRegion.Name Then
                        m_bEditing = False
                        Exit Sub
                    End If
                    LocatorRegion.Name = e.Cell.Text
                    If Not MpsSelectionZone Is Nothing Then
                        MpsSelectionZone.Text = LocatorRegion.Name
                    End If
                    RaiseEvent Changed()
                Case 1
                    If StringToPages(e.Cell.Text) = LocatorRegion.Pages Then
                        m_bEditing = False
                        Exit Sub
                    End If
                    LocatorRegion.Pages = StringToPages(e.Cell.Text)
                    Regioncheck(e.Cell.Row.Index, e.Cell.Text)
                    Viewer_UpdateVisibility()
                    RaiseEvent Changed()
                Case 2
                    bIsPercent = LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTX)
                    ' bIsPercent starts as the column's current unit and is changed by
                    ' StringToMmOrPercent only when the text holds "%" or "mm", so the user can
                    ' switch units by typing them.
                    If LocatorRegion.Left = StringToMmOrPercent(e.Cell.Text, bIsPercent) Then
                        m_bEditing = False
                        Exit Sub
                    End If
                    LocatorRegion.Left = StringToMmOrPercent(e.Cell.Text, bIsPercent)
                    LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTX) = bIsPercent
                    If Not MpsSelectionZone Is Nothing Then
                        ' The zone's pixel width is passed as Length so that a negative,
                        ' right-anchored left resolves to the correct pixel origin.
                        Left = MmOrPercentToPixelLT(LocatorRegion.Left, True, bIsPercent, MmOrPercentToPixelWH(LocatorRegion.Width, True, LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTW)))
                        MpsSelectionZone.Left = Left
                        ' If the viewer did not keep the requested left, the region is
                        ' recalculated from where the zone actually is, so region and zone agree.
                        If Not Left = MpsSelectionZone.Left Then
                            If bIsPercent Then
                                If LocatorRegion.Left >= 0 Then
                                    LocatorRegion.Left = MpsSelectionZone.Left / Image.Width
                                Else
                                    LocatorRegion.Left = (MpsSelectionZone.Left + MpsSelectionZone.Width) / Image.Width - 1
                                End If
                            Else
                                If LocatorRegion.Left >= 0 Then
                                    LocatorRegion.Left = PixelToMm(MpsSelectionZone.Left, True)
                                Else
                                    LocatorRegion.Left = PixelToMm(MpsSelectionZone.Left + MpsSelectionZone.Width - Image.Width, True)
                                End If
                            End If
                        End If
                    End If
                    ' The cell is rewritten in canonical form, for example "0.1" typed into a
                    ' percent cell shows as "0.10%", and its dropdown is rebuilt for the new
                    ' value.
                    If bIsPercent Then
                        e.Cell.Value = LocatorRegion.Left.ToString("0.00%")
                    Else
                        e.Cell.Value = LocatorRegion.Left & " mm"
                    End If
                    e.Cell.ValueList = CreateValueList(e.Cell.Text, True)
                    RaiseEvent Changed()
                Case 3
                    bIsPercent = LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTY)
                    If LocatorRegion.Top = StringToMmOrPercent(e.Cell.Text, bIsPercent) Then
                        m_bEditing = False
                        Exit Sub
                    End If
                    LocatorRegion.Top = StringToMmOrPercent(e.Cell.Text, bIsPercent)
                    LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTY) = bIsPercent
                    If Not MpsSelectionZone Is Nothing Then
                        ' The zone's pixel height is passed as Length so that a negative,
                        ' bottom-anchored top resolves to the correct pixel origin.
                        Top = MmOrPercentToPixelLT(LocatorRegion.Top, False, bIsPercent, MmOrPercentToPixelWH(LocatorRegion.Height, False, LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTH)))
                        MpsSelectionZone.Top = Top
                        ' If the viewer did not keep the requested top, the region is recalculated
                        ' from the zone's actual position.
                        If Not Top = MpsSelectionZone.Top Then
                            If bIsPercent Then
                                If LocatorRegion.Top >= 0 Then
                                    LocatorRegion.Top = MpsSelectionZone.Top / Image.Height
                                Else
                                    LocatorRegion.Top = (MpsSelectionZone.Top + MpsSelectionZone.Height) / Image.Height - 1
                                End If
                            Else
                                If LocatorRegion.Top >= 0 Then
                                    LocatorRegion.Top = PixelToMm(MpsSelectionZone.Top, False)
                                Else
                                    LocatorRegion.Top = PixelToMm(MpsSelectionZone.Top + MpsSelectionZone.Height - Image.Height, False)
                                End If
                            End If
                        End If
                    End If
                    If bIsPercent Then
                        e.Cell.Value = LocatorRegion.Top.ToString("0.00%")
                    Else
                        e.Cell.Value = LocatorRegion.Top & " mm"
                    End If
                    e.Cell.ValueList = CreateValueList(e.Cell.Text, False)
                    RaiseEvent Changed()
                Case 4
                    bIsPercent = LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTW)
                    ' Sizes are stored as absolute values, so a typed "-20 mm" becomes 20 mm.
                    If LocatorRegion.Width = Math.Abs(StringToMmOrPercent(e.Cell.Text, bIsPercent)) Then
                        m_bEditing = False
                        Exit Sub
                    End If
                    LocatorRegion.Width = Math.Abs(StringToMmOrPercent(e.Cell.Text, bIsPercent))
                    LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTW) = bIsPercent
                    If Not MpsSelectionZone Is Nothing Then
                        Width = MmOrPercentToPixelWH(LocatorRegion.Width, True, bIsPercent)
                        MpsSelectionZone.Width = Width
                        If Not Width = MpsSelectionZone.Width Then
                            If bIsPercent Then
                                LocatorRegion.Width = MpsSelectionZone.Width / Image.Width
                            Else
                                LocatorRegion.Width = PixelToMm(MpsSelectionZone.Width, True)
                            End If
                        End If
                        ' A right-anchored region's pixel left depends on its width, so the zone
                        ' is moved again to keep its right edge in place.
                        If LocatorRegion.Left < 0 Then
                            MpsSelectionZone.Left = MmOrPercentToPixelLT(LocatorRegion.Left, True, LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTX), MpsSelectionZone.Width)
                        End If
                    End If
                    If bIsPercent Then
                        e.Cell.Value = LocatorRegion.Width.ToString("0.00%")
                    Else
                        e.Cell.Value = LocatorRegion.Width & " mm"
                    End If
                    e.Cell.ValueList = CreateValueList(e.Cell.Text, True)
                    RaiseEvent Changed()
                Case 5
                    bIsPercent = LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTH)
                    ' Heights, like widths, are stored as absolute values.
                    If LocatorRegion.Height = Math.Abs(StringToMmOrPercent(e.Cell.Text, bIsPercent)) Then
                        m_bEditing = False
                        Exit Sub
                    End If
                    LocatorRegion.Height = Math.Abs(StringToMmOrPercent(e.Cell.Text, bIsPercent))
                    LocatorRegion.UnitPercent(CscLocatorRegionUnitPercent.CSC_LOC_REGION_UNIT_PERCENTH) = bIsPercent
                    If Not MpsSelectionZone Is Nothing Then
                        Height = MmOrPercentToPixelWH(LocatorRegion.Height, False, bIsPercent)
                        MpsSelectionZone.Height = Height
                        ' If the viewer did not keep the requested height, the region takes the
                        ' zone's actual height.
                        If Not Height = MpsSelectionZone.Height Then
                            If bIsPercent Then
                                LocatorRegion.Height = MpsSelectionZone.Height / Image.Height
                            Else
                                LocatorRegion.Height = PixelToMm(MpsSelectionZone.Height, False)
                            End If
                        End If
                    End If
                    If bIsPercent Then
                        e.Cell.Value = LocatorRegion.Height.ToString("0.00%")
                    Else
                        e.Cell.Value = LocatorRegion.Height & " mm"
                    End If
                    e.Cell.ValueList = CreateValueList(e.Cell.Text, False)
                    RaiseEvent Changed()
            End Select
            m_bEditing = False
        End If
    End Sub
    Private Sub GridZones_AfterExitEditMode(sender As Object, e As EventArgs) Handles GridZones.AfterExitEditMode
        m_bCellEditing = False
    End Sub
    ''' <summary>
    ''' Marks the start of a user commit for AfterCellUpdate. For coordinate columns (index above
    ''' 1), leaving the editor is cancelled when the text holds no digit, so the user stays in the
    ''' cell.
    ''' </summary>
    Private Sub GridZones_BeforeExitEditMode(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeExitEditModeEventArgs) Handles GridZones.BeforeExitEditMode
        m_bCellEditing = True
        If Not GridZones.ActiveCell Is Nothing Then
            If GridZones.ActiveCell.Column.Index > 1 Then
                If GridZones.ActiveCell.Text.LastIndexOfAny("0123456789") < 0 Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub ctlLocatorRegions_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged
        modColorLabel.RefreshUltraWinGrid(GridZones)
    End Sub

    Private Sub ctlLocatorRegions_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        m_bLoaded = False
    End Sub

    Private Sub ctlLocatorRegions_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_bLoaded = True
    End Sub

    ''' <summary>
    ''' Appends a region named with the default text at 0,0, 100 by 100 mm, page code 255 (all
    ''' pages). Its row is added, and with a viewer and image a matching zone is appended and
    ''' selected; the new row then becomes the only selected row.
    ''' </summary>
    Private Sub btnInsert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInsert.Click
        Dim Index As Integer

        ' Zones are redrawn first so that the viewer holds exactly one zone per existing region
        ' before the new one is appended.
        Viewer_ShowZones()
        Index = Regions.AddRegion(My.Resources.ctlLocatorRegions_lng.RegionNameNew, 0, 0, 100, 100, 0, 255)
        GridZones_UpdateFromRegion(Index, True)

        If Not m_Viewer Is Nothing AndAlso Not m_Image Is Nothing Then
            m_bEditing = True
            Dim MpsSelectionZone As MpsSelectionZone
            ' The zone size comes from MmOrPercentToPixelWH, so it matches the 100 mm region at
            ' the image's resolution, for example 1181 px at 300 dpi.
            MpsSelectionZone = m_Viewer.Zones.Append(0, 0, MmOrPercentToPixelWH(100, True, False), MmOrPercentToPixelWH(100, False, False), My.Resources.ctlLocatorRegions_lng.RegionNameNew)
            If Regions.GetBackgroundAccessibility() = CscLocatorRegionBackgroundType.CSC_LOC_REGION_BACKGROUND_TYPE_EXCLUDE Then
                MpsSelectionZone.BorderColor = ColorZoneRed
            Else
                MpsSelectionZone.BorderColor = ColorZoneGreen
            End If

            MpsSelectionZone.BackgroundColor = ColorZoneGreyLight
            MpsSelectionZone.BorderVisible = True
            ' The new zone is the last one, matching the grid row just added.
            m_Viewer.Zones.SelectZone(GridZones.Rows.Count - 1, True)
            m_bEditing = False
        End If

        GridZones.Selected.Rows.Clear()
        GridZones.Rows(Index).Activate()
        GridZones.Rows(Index).Selected = True
        RegionsCheck()
        RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' Removes every selected row from the highest index down, so the lower indices still to be
    ''' removed stay valid. Afterwards the row before the first deleted one is selected, or row 0.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        If Not (GridZones.Selected.Rows.Count = 0) Then
            Dim a As Integer
            Dim b As Integer
            Viewer_ShowZones()
            GridZones.Selected.Rows.Sort()
            b = GridZones.Selected.Rows(0).Index
            For a = (GridZones.Selected.Rows.Count - 1) To 0 Step -1
                ' Without an active viewer and image, ViewerZoneDeleted is called directly to
                ' remove the row and region; otherwise the zone is removed through the viewer and
                ' the row and region are removed in ViewerZoneDeleted when the viewer reports the
                ' deletion.
                If m_Viewer Is Nothing Or m_Image Is Nothing Or Not m_bActive Then
                    ViewerZoneDeleted(GridZones.Selected.Rows(a).Index)
                Else
                    m_Viewer.Zones.Remove(GridZones.Selected.Rows(a).Index)
                End If
            Next a
            If (GridZones.Rows.Count > 0) Then
                GridZones.Rows(Math.Max(0, b - 1)).Selected = True
            End If
            RaiseEvent Changed()
        End If
    End Sub
    Private Sub Viewer_HideZones()
        If Not m_Viewer Is Nothing Then
            If Not m_Image Is Nothing Then
                m_Viewer.Zones.Clear()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds every viewer zone from the regions in index order, which restores the index match
    ''' with the grid. Left and top are converted with the zone's pixel size so that anchored
    ''' regions resolve. The grid selection is then reapplied and visibility updated.
    ''' </summary>
    Private Sub Viewer_ShowZones()
        Dim i As Int32
        Dim pict As String = ""
        Dim units As Int32
        Dim pages As Int32

        If Not m_Viewer Is Nothing Then
            If Not m_Image Is Nothing Then
                m_bEditing = True
                m_Viewer.Zones.Clear()
                Dim dX As Double
                Dim dY As Double
                Dim dW As Double
                Dim dH As Double
                Dim zone As MpsSelectionZone
                For i = 0 To Regions.GetRegionCount - 1
                    Regions.GetRegion2(i, pict, dX, dY, dW, dH, units, pages)
                    ' The unit bits read from GetRegion2 are used as 1 for left, 2 for top, 4 for
                    ' width and 8 for height; a set bit means the value is a fraction of the image
                    ' size.
                    dX = MmOrPercentToPixelLT(dX, True, (units And 1) > 0, MmOrPercentToPixelWH(dW, True, (units And 4) > 0))
                    dY = MmOrPercentToPixelLT(dY, False, (units And 2) > 0, MmOrPercentToPixelWH(dH, False, (units And 8) > 0))
                    dW = MmOrPercentToPixelWH(dW, True, (units And 4) > 0)
                    dH = MmOrPercentToPixelWH(dH, False, (units And 8) > 0)
                    zone = m_Viewer.Zones.Append(CType(dX, Int32), CType(dY, Int32), CType(dW, Int32), CType(dH, Int32), pict)
                    If Regions.GetBackgroundAccessibility() = CscLocatorRegionBackgroundType.CSC_LOC_REGION_BACKGROUND_TYPE_EXCLUDE Then
                        zone.BorderColor = ColorZoneRed
                    Else
                        zone.BorderColor = ColorZoneGreen
                    End If
                    zone.BackgroundColor = ColorZoneGreyLight
                    zone.BorderVisible = True
                Next
                m_bEditing = False

                For i = 0 To GridZones.Selected.Rows.Count - 1
                    Dim Index As Integer = GridZones.Selected.Rows(i).Index
                    m_Viewer.Zones.SelectZone(Index, False)
                Next i
                Viewer_UpdateVisibility()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the border colour of all zones from the background setting, red for exclude and green
    ''' for include.
    ''' </summary>
    Private Sub Viewer_UpdateAccess()
        Dim Color As UInteger
        Dim I As Integer
        If Not m_Viewer Is Nothing Then
            If Not m_Image Is Nothing Then
                If Regions.GetBackgroundAccessibility() = CscLocatorRegionBackgroundType.CSC_LOC_REGION_BACKGROUND_TYPE_EXCLUDE Then
                    Color = ColorZoneRed
                Else
                    Color = ColorZoneGreen
                End If
                For I = 0 To m_Viewer.Zones.Count - 1
                    m_Viewer.Zones.Item(I).BorderColor = Color
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows each zone only when its page code includes the current page, which is first, last,
    ''' middle, or first-and-last for a one-page document. A zone whose pages overlap the active
    ''' pages gets no border, except a first-and-last zone, which is drawn solid unless the active
    ''' pages include the current page. Zones outside the active pages are drawn solid.
    ''' </summary>
    Private Sub Viewer_UpdateVisibility()
        If Not m_Viewer Is Nothing Then
            If Not m_Image Is Nothing Then
                Dim I As Integer
                Dim Region As CscLocatorRegion
                Dim PageFlag As CscLocatorRegionPage
                If (m_PageCurrent = 0) And (m_PageCount = 1) Then
                    PageFlag = CscLocatorRegionPage.CSC_LOC_REGION_PAGE_FIRST_LAST
                ElseIf m_PageCurrent = 0 Then
                    PageFlag = CscLocatorRegionPage.CSC_LOC_REGION_PAGE_FIRST
                ElseIf m_PageCurrent = m_PageCount - 1 Then
                    PageFlag = CscLocatorRegionPage.CSC_LOC_REGION_PAGE_LAST
                Else
                    PageFlag = CscLocatorRegionPage.CSC_LOC_REGION_PAGE_MIDDLE
                End If
                For I = 0 To Regions.GetRegionCount - 1
                    Region = Regions.GetRegion(I)
                    m_Viewer.Zones.Item(I).Visible = (Region.Pages And PageFlag) > 0
                    If (Regions.ActivePages And Region.Pages) > 0 Then
                        If Region.Pages = CscLocatorRegionPage.CSC_LOC_REGION_PAGE_FIRST_LAST Then
                            If (Regions.ActivePages And PageFlag) > 0 Then
                                m_Viewer.Zones.Item(I).BorderStyle = MpsBorderStyle.MPS_BORDERTYPE_NONE
                            Else
                                m_Viewer.Zones.Item(I).BorderStyle = MpsBorderStyle.MPS_BORDERTYPE_SOLID
                            End If
                        Else
                            m_Viewer.Zones.Item(I).BorderStyle = MpsBorderStyle.MPS_BORDERTYPE_NONE
                        End If
                    Else
                        m_Viewer.Zones.Item(I).BorderStyle = MpsBorderStyle.MPS_BORDERTYPE_SOLID
                    End If
                Next
                m_Viewer.Refresh()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The single-page boxes are disabled while All is checked. When All is cleared, the active
    ''' pages are rebuilt from the three boxes, for example First and Last give 1 Or 4 = 5.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked Then
            chkFirst.Enabled = False
            chkMiddle.Enabled = False
            chkLast.Enabled = False
        Else
            chkFirst.Enabled = True
            chkMiddle.Enabled = True
            chkLast.Enabled = True
        End If

        If Not m_bEditing Then
            If chkAll.Checked Then
                Regions.ActivePages = 255
            Else
                Regions.ActivePages = 0
                If chkFirst.Checked Then Regions.ActivePages = Regions.ActivePages Or 1
                If chkMiddle.Checked Then Regions.ActivePages = Regions.ActivePages Or 2
                If chkLast.Checked Then Regions.ActivePages = Regions.ActivePages Or 4
            End If
            RaiseEvent Changed()
            RegionsCheck()
        End If
    End Sub
    ''' <summary>
    ''' Sets or clears bit 1 (first page) in the active pages, then recolours rows and updates zone
    ''' borders.
    ''' </summary>
    Private Sub chkFirst_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFirst.CheckedChanged
        If Not m_bEditing Then
            If chkFirst.Checked Then
                Regions.ActivePages = Regions.ActivePages Or 1
            Else
                Regions.ActivePages = Regions.ActivePages And (Not 1)
            End If
            RaiseEvent Changed()
            RegionsCheck()
        End If
    End Sub
    ''' <summary>
    ''' Sets or clears bit 2 (middle pages) in the active pages.
    ''' </summary>
    Private Sub chkMiddle_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkMiddle.CheckedChanged
        If Not m_bEditing Then
            If chkMiddle.Checked Then
                Regions.ActivePages = Regions.ActivePages Or 2
            Else
                Regions.ActivePages = Regions.ActivePages And (Not 2)
            End If
            RaiseEvent Changed()
            RegionsCheck()
        End If
    End Sub
    ''' <summary>
    ''' Sets or clears bit 4 (last page) in the active pages.
    ''' </summary>
    Private Sub chkLast_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkLast.CheckedChanged
        If Not m_bEditing Then
            If chkLast.Checked Then
                Regions.ActivePages = Regions.ActivePages Or 4
            Else
                Regions.ActivePages = Regions.ActivePages And (Not 4)
            End If
            RaiseEvent Changed()
            RegionsCheck()
        End If
    End Sub
    ''' <summary>
    ''' Option index 0 excludes the background and index 1 includes it; the zone border colours are
    ''' updated to match.
    ''' </summary>
    Private Sub optRegionState_ValueChanged(sender As Object, e As EventArgs) Handles optRegion.ValueChanged
        If Not m_bEditing Then
            If optRegion.CheckedIndex = 0 Then
                Regions.SetBackgroundAccessibility(CscLocatorRegionBackgroundType.CSC_LOC_REGION_BACKGROUND_TYPE_EXCLUDE)
            Else
                Regions.SetBackgroundAccessibility(CscLocatorRegionBackgroundType.CSC_LOC_REGION_BACKGROUND_TYPE_INCLUDE)
            End If
            RaiseEvent Changed()
            Viewer_UpdateAccess()
        End If
    End Sub

    ''' <summary>
    ''' TryCast gives Nothing when the viewer's image is not a CscImage.
    ''' </summary>
    Private Shared Function GetImage(documentImage As Object) As CscImage
        Return TryCast(documentImage, CscImage)
    End Function

    ''' <summary>
    ''' Keeps the grid panel 16 px narrower than the control and 8 px above its bottom edge.
    ''' </summary>
    Private Sub ctlLocatorRegions_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        PanelGrid.Width = Me.Width - 16
        PanelGrid.Height = Me.Height - PanelGrid.Top - 8
    End Sub
End Class
