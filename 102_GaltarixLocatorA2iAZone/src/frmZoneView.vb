' Shows one page of an XDocument in an MpsViewer and draws the locator's top-level zones for that
' page, converting their millimetre coordinates to pixels with the page image's resolution. The
' list m_ShownZoneIds runs in step with the viewer's zone list, so a viewer zone index from any
' viewer event leads back to a locator zone id. Adding, moving, resizing and deleting a zone in
' the viewer writes the change back to the locator's zones and tells the owning dialog through
' ModifiedFromViewer. While UpdateViewerZones rebuilds the viewer's zones, the m_Updating flag
' makes those handlers ignore viewer events. ZoneLocatorDialog and Init must both be set before a
' document is shown, because showing a page and handling zone events call the dialog and the
' locator without checking for Nothing.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.A2iAZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator
Imports Galtarix.Memphis.Viewer

''' <summary>
''' The A2iA zone locator's viewer window, which takes the place of the host's document viewer while the dialog is
''' open: it shows a page of the current document with the locator's zones on it. On the reference sample, zones are
''' drawn, moved, resized and deleted on the page, each new zone with a unique name and a sub-field; a double click
''' on a zone opens its settings.
''' </summary>
Public Class frmZoneView
    Inherits System.Windows.Forms.Form
    Implements IViewerControl

    ''' <summary>
    ''' Millimetres per inch: zone coordinates are kept in millimetres, pixels = mm * dpi / 25.4.
    ''' </summary>
    Private Const CONST_INCH As Double = 25.4
    ''' <summary>
    ''' Help topic raised through the ShowHelp event when F1 is pressed in this window or forwarded
    ''' to it.
    ''' </summary>
    Private Const HELP_CONTEXT_ID_VIEWER As Integer = 1251

    ''' <summary>
    ''' Supplies the strings PrevDoc, NextDoc, PrevPage, NextPage, Caption and the PageOf format for
    ''' the page label.
    ''' </summary>
    Private m_ResMgr As New System.Resources.ResourceManager("Galtarix.Locator.A2iAZone.frmZoneView_lng", GetType(frmZoneView).Module.Assembly)
    Private m_ZoneLoc As CscA2iAZoneLocator
    Private m_Project As CscProject
    Private m_BR As clsBR
    Private m_dlgLocZone As dlgLocZone
    Private m_XDoc As CscXDocument
    ''' <summary>
    ''' Image of the shown page; its resolutions convert between millimetres and pixels. Nothing
    ''' until a page is shown, which stops zones from being displayed or added.
    ''' </summary>
    Private m_Image As Galtarix.Cascade.Image.CscImage
    ''' <summary>
    ''' Zero-based index of the shown page; Clear leaves it unchanged.
    ''' </summary>
    Private m_Page As Integer
    Private m_IsSample As Boolean
    Private m_IsReference As Boolean
    ''' <summary>
    ''' The ids of the zones that the viewer shows, by the viewer's zone index.
    ''' </summary>
    Private m_ShownZoneIds As New List(Of Integer)
    ''' <summary>
    ''' True while UpdateViewerZones clears and refills the viewer, so that any zone events the
    ''' viewer raises meanwhile do not create, move or delete locator zones.
    ''' </summary>
    Private m_Updating As Boolean

    Private WithEvents m_Viewer As AxMpsViewer
    Private WithEvents m_ToolStrip As ToolStrip
    Private WithEvents btnPrevDoc As ToolStripButton
    Private WithEvents btnNextDoc As ToolStripButton
    Private WithEvents btnPrevPage As ToolStripButton
    Private WithEvents btnNextPage As ToolStripButton
    Private lblPage As ToolStripLabel

    Public Event ShowHelp(ByVal topicId As Integer)
    Public Event NextDocPressed() Implements IViewerControl.NextDocPressed
    Public Event PrevDocPressed() Implements IViewerControl.PrevDocPressed
    Public Event NextPagePressed(ByVal PageIndex As Integer) Implements IViewerControl.NextPagePressed
    Public Event PrevPagePressed(ByVal PageIndex As Integer) Implements IViewerControl.PrevPagePressed
    Public Event ShowOrHideCalled(ByVal show As Boolean) Implements IViewerControl.ShowOrHideCalled

    ''' <summary>
    ''' The window is built in code, and all four navigation buttons start disabled. The Fill viewer
    ''' is added before the tool strip, so the strip is docked at its edge first and the viewer
    ''' fills the rest.
    ''' </summary>
    Public Sub New()
        m_Viewer = New AxMpsViewer With {.Dock = DockStyle.Fill, .Name = "Viewer"}
        btnPrevDoc = New ToolStripButton(m_ResMgr.GetString("PrevDoc")) With {.Enabled = False}
        btnNextDoc = New ToolStripButton(m_ResMgr.GetString("NextDoc")) With {.Enabled = False}
        btnPrevPage = New ToolStripButton(m_ResMgr.GetString("PrevPage")) With {.Enabled = False}
        btnNextPage = New ToolStripButton(m_ResMgr.GetString("NextPage")) With {.Enabled = False}
        lblPage = New ToolStripLabel()
        m_ToolStrip = New ToolStrip() With {.Name = "ToolStrip"}
        m_ToolStrip.Items.AddRange(New ToolStripItem() {btnPrevDoc, btnNextDoc, New ToolStripSeparator(), btnPrevPage, lblPage, btnNextPage})
        Controls.Add(m_Viewer)
        Controls.Add(m_ToolStrip)
        Text = m_ResMgr.GetString("Caption")
        ShowInTaskbar = False
        ' Lets the form's KeyDown handler see F1 even while the viewer has the focus.
        KeyPreview = True
    End Sub

    Public ReadOnly Property Viewer() As AxMpsViewer
        Get
            Return m_Viewer
        End Get
    End Property

    Public ReadOnly Property IsSample() As Boolean
        Get
            Return m_IsSample
        End Get
    End Property

    ''' <summary>
    ''' Must be set before any page is shown; UpdateViewerZones and the zone handlers use it without
    ''' a check.
    ''' </summary>
    Public WriteOnly Property ZoneLocatorDialog() As dlgLocZone
        Set(ByVal value As dlgLocZone)
            m_dlgLocZone = value
        End Set
    End Property

    Public Sub Init(ByVal ZoneLoc As CscA2iAZoneLocator, ByVal Project As CscProject, ByVal BR As clsBR)
        m_ZoneLoc = ZoneLoc
        m_Project = Project
        m_BR = BR
    End Sub

    ''' <summary>
    ''' Shows the first page of a document; zones can be drawn and changed only on the reference sample.
    ''' </summary>
    Public Sub ShowXDoc(ByVal XDoc As CscXDocument, ByVal IsSample As Boolean, ByVal IsReference As Boolean)
        m_XDoc = XDoc
        m_IsSample = IsSample
        m_IsReference = IsReference
        ' Insert, move, resize and delete are allowed together and only on the reference; on other
        ' documents the zones are read-only.
        m_Viewer.AllowInsert = IsReference
        m_Viewer.AllowMove = IsReference
        m_Viewer.AllowResize = IsReference
        m_Viewer.AllowDeletion = IsReference
        ShowPage(0)
    End Sub

    Public Sub ShowDocNode(ByVal DocNode As CscDocNode, ByVal MakeVisible As Boolean, ByVal IsSample As Boolean, ByVal IsReference As Boolean)
        Dim XDocNode As CscXDocNode = Nothing
        ' A node with no XDoc representation clears the viewer instead of showing a document. When
        ' MakeVisible is set, the window is shown in either case.
        If Not DocNode Is Nothing Then XDocNode = DocNode.GetRepresentation("XDoc")
        If XDocNode Is Nothing Then
            Clear()
        Else
            ShowXDoc(XDocNode.XDoc, IsSample, IsReference)
        End If
        If MakeVisible Then Show()
    End Sub

    ''' <summary>
    ''' The host's interface call has no sample flags, so the document is shown read-only and the
    ''' dialog is not told about its navigation.
    ''' </summary>
    Public Sub ShowDocNode(ByVal DocNode As CscDocNode, ByVal MakeVisible As Boolean) Implements IViewerControl.ShowDocNode
        ShowDocNode(DocNode, MakeVisible, False, False)
    End Sub

    Public Sub ShowDocNodePage(ByVal PageIndex As Integer) Implements IViewerControl.ShowDocNodePage
        ShowPage(PageIndex)
    End Sub

    Public Sub RefreshImage(ByVal PageIndex As Integer) Implements IViewerControl.RefreshImage
        ' A refresh for a page that is not shown is ignored.
        If PageIndex = m_Page Then ShowPage(m_Page)
    End Sub

    ''' <summary>
    ''' Shows the page as it is (Normal), not the front-only image of background removal, with the zones.
    ''' </summary>
    Public Sub ShowFONormal(ByVal Normal As Boolean)
        ShowPage(m_Page)
    End Sub

    Public Sub SetDocProps(ByVal EnablePrev As Boolean, ByVal EnableNext As Boolean, ByVal Position As Integer)
        EnablePrevDoc(EnablePrev)
        EnableNextDoc(EnableNext)
    End Sub

    Public Sub EnablePrevDoc(ByVal Enable As Boolean) Implements IViewerControl.EnablePrevDoc
        btnPrevDoc.Enabled = Enable
    End Sub

    Public Sub EnableNextDoc(ByVal Enable As Boolean) Implements IViewerControl.EnableNextDoc
        btnNextDoc.Enabled = Enable
    End Sub

    Public Sub DisplayInBW(ByVal value As ICscColorConversion) Implements IViewerControl.DisplayInBW
    End Sub

    Public Sub ForwardKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Implements IViewerControl.ForwardKeyDown
        ' OnKeyDown raises this form's KeyDown event, so a forwarded F1 opens the viewer's help
        ' topic.
        OnKeyDown(e)
    End Sub

    Public Function GetCurrentFilename() As String Implements IViewerControl.GetCurrentFilename
        If m_XDoc Is Nothing Then Return ""
        Return m_XDoc.FileName
    End Function

    ''' <summary>
    ''' The document buttons are left as they are; the host sets them through EnablePrevDoc and
    ''' EnableNextDoc.
    ''' </summary>
    Public Sub Clear() Implements IViewerControl.Clear
        m_XDoc = Nothing
        m_Image = Nothing
        m_IsSample = False
        m_IsReference = False
        m_ShownZoneIds.Clear()
        m_Viewer.Clear()
        lblPage.Text = ""
        btnPrevPage.Enabled = False
        btnNextPage.Enabled = False
    End Sub

    Private Sub ShowPage(ByVal PageIndex As Integer)
        ' An index outside the document is ignored, so page clicks at either end change nothing.
        ' For example, with 3 pages on index 2, the label reads page 3 of 3 and Next is disabled,
        ' because 2 < 2 is false.
        If m_XDoc Is Nothing OrElse PageIndex < 0 OrElse PageIndex >= m_XDoc.CDoc.Pages.Count Then Exit Sub
        m_Page = PageIndex
        ' The image is fetched before UpdateViewerZones runs, because its resolution is needed
        ' there.
        m_Image = m_XDoc.CDoc.Pages.ItemByIndex(PageIndex).GetImage()
        m_Viewer.ShowPageImage(m_XDoc, PageIndex)
        lblPage.Text = String.Format(m_ResMgr.GetString("PageOf"), PageIndex + 1, m_XDoc.CDoc.Pages.Count)
        btnPrevPage.Enabled = PageIndex > 0
        btnNextPage.Enabled = PageIndex < m_XDoc.CDoc.Pages.Count - 1
        UpdateViewerZones()
    End Sub

    ''' <summary>
    ''' Shows the zones of the shown page: the zones that have a place of their own (not the children, which read
    ''' their parent's place), each with its name.
    ''' </summary>
    Public Sub UpdateViewerZones()
        ' Before Init there is no locator, so nothing is drawn.
        If m_ZoneLoc Is Nothing Then Exit Sub
        m_Updating = True
        m_Viewer.BulkUpdate = True
        m_Viewer.Zones.Clear()
        m_ShownZoneIds.Clear()
        If Not m_Image Is Nothing Then
            For Index As Integer = 0 To m_ZoneLoc.Zones.Count - 1
                Dim Zone As CscA2iAZoneLocZone = m_ZoneLoc.Zones(Index)
                ' A zone's PageNr is resolved against the document by PageToInt before comparing,
                ' so it need not be a plain index to land on the shown page.
                If (Zone.ParentId = -1 OrElse Zone.ParentId = Zone.Id) AndAlso m_dlgLocZone.PageToInt(m_XDoc, Zone.PageNr) = m_Page Then
                    ' For example, a Left of 25.4 mm at 300 dpi gives 300 px. Ids are added in the
                    ' same order as the viewer zones, so viewer index i maps to m_ShownZoneIds(i).
                    m_Viewer.Zones.Append(ToPixel(Zone.Left, m_Image.XResolution), ToPixel(Zone.Top, m_Image.YResolution), ToPixel(Zone.Width, m_Image.XResolution), ToPixel(Zone.Height, m_Image.YResolution), Zone.Name)
                    m_ShownZoneIds.Add(Zone.Id)
                End If
            Next
        End If
        m_Viewer.BulkUpdate = False
        m_Updating = False
    End Sub

    Private Shared Function ToPixel(ByVal Millimetres As Double, ByVal Resolution As Integer) As Integer
        ' CInt rounds to the nearest integer; 10 mm at 200 dpi is 78.74, which becomes 79 px.
        Return CInt(Millimetres * Resolution / CONST_INCH)
    End Function

    Private Shared Function ToMillimetres(ByVal Pixels As Integer, ByVal Resolution As Integer) As Double
        ' Inverse of ToPixel without rounding; 79 px at 200 dpi gives about 10.03 mm, so a zone
        ' that is only redrawn may still shift by a fraction of a millimetre.
        Return Pixels * CONST_INCH / Resolution
    End Function

    ''' <summary>
    ''' Takes the place of the viewer's zone at the index into the locator's zone.
    ''' </summary>
    Private Sub KeepPlace(ByVal ViewerIndex As Integer, ByVal Zone As CscA2iAZoneLocZone)
        Dim Shown = m_Viewer.Zones(ViewerIndex)
        Zone.Left = ToMillimetres(Shown.Left, m_Image.XResolution)
        Zone.Top = ToMillimetres(Shown.Top, m_Image.YResolution)
        Zone.Width = ToMillimetres(Shown.Width, m_Image.XResolution)
        Zone.Height = ToMillimetres(Shown.Height, m_Image.YResolution)
    End Sub

    Private Function ZoneAt(ByVal ViewerIndex As Integer) As CscA2iAZoneLocZone
        ' Returns Nothing for an index with no entry, such as one from a click outside any zone,
        ' or for a zone already removed from the locator before the viewer was rebuilt.
        If ViewerIndex < 0 OrElse ViewerIndex >= m_ShownZoneIds.Count Then Return Nothing
        If Not m_ZoneLoc.Zones.ItemExistsById(m_ShownZoneIds(ViewerIndex)) Then Return Nothing
        Return m_ZoneLoc.Zones.ItemById(m_ShownZoneIds(ViewerIndex))
    End Function

    ''' <summary>
    ''' A zone drawn on the reference page becomes a zone of the locator with a unique name and its sub-field; its
    ''' settings open at once.
    ''' </summary>
    Private Sub m_Viewer_ZoneAdded(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneAddedEvent) Handles m_Viewer.ZoneAdded
        ' Without an image there is no resolution to convert the drawn rectangle.
        If m_Updating OrElse m_Image Is Nothing Then Exit Sub
        Dim Name As String = ""
        Dim SubfieldName As String = ""
        m_dlgLocZone.GetUniqueNames(Name, SubfieldName, False)

        Dim Zone As New CscA2iAZoneLocZone
        ' The new zone gets the locator's next id and the shown page's index.
        Zone.Id = m_ZoneLoc.Zones.GetNextId
        Zone.Name = Name
        Zone.PageNr = m_Page
        KeepPlace(e.zoneIndex, Zone)
        m_ZoneLoc.Zones.Append(Zone)
        ' Runs after Append, so the zone is already in the locator's list when the dialog maps its
        ' sub-field and checks the zone groups.
        m_dlgLocZone.CheckMapping(Zone, SubfieldName)
        m_dlgLocZone.CheckGroupZones()
        ' Appended in step with the viewer's zone list, so that later events for this zone find it
        ' through ZoneAt.
        m_ShownZoneIds.Add(Zone.Id)
        m_dlgLocZone.ModifiedFromViewer()

        ShowZoneSettings(Zone, True)
    End Sub

    Private Sub m_Viewer_ZoneMoved(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneMovedEvent) Handles m_Viewer.ZoneMoved
        ZoneChanged(e.zoneIndex)
    End Sub

    Private Sub m_Viewer_ZoneResized(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneResizedEvent) Handles m_Viewer.ZoneResized
        ZoneChanged(e.zoneIndex)
    End Sub

    ''' <summary>
    ''' Moving and resizing are handled alike: the viewer's new rectangle is copied into the locator
    ''' zone in millimetres.
    ''' </summary>
    Private Sub ZoneChanged(ByVal ViewerIndex As Integer)
        If m_Updating Then Exit Sub
        Dim Zone As CscA2iAZoneLocZone = ZoneAt(ViewerIndex)
        If Zone Is Nothing Then Exit Sub
        KeepPlace(ViewerIndex, Zone)
        m_dlgLocZone.CheckGroupZones()
        m_dlgLocZone.ModifiedFromViewer()
    End Sub

    Private Sub m_Viewer_ZoneDeleted(ByVal sender As Object, ByVal e As _IMpsViewerEvents_ZoneDeletedEvent) Handles m_Viewer.ZoneDeleted
        If m_Updating Then Exit Sub
        Dim Zone As CscA2iAZoneLocZone = ZoneAt(e.zoneIndex)
        If Zone Is Nothing Then Exit Sub
        ' When the dialog refuses the deletion, e.bCancel keeps the zone in the viewer, so the
        ' viewer and the locator stay in step. Otherwise RemoveAt shifts the ids just as the
        ' viewer's indices shift.
        If m_dlgLocZone.DeleteZone(Zone.Id) Then
            m_ShownZoneIds.RemoveAt(e.zoneIndex)
            m_dlgLocZone.ModifiedFromViewer()
            ' BeginInvoke defers the dialog's update until this viewer event has returned, so the
            ' viewer is not rebuilt inside its own event.
            BeginInvoke(New MethodInvoker(AddressOf m_dlgLocZone.UpdateZones))
        Else
            e.bCancel = True
        End If
    End Sub

    Private Sub m_Viewer_MouseDoubleClickEvent(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseDoubleClickEvent) Handles m_Viewer.MouseDoubleClickEvent
        Dim X As Integer = e.x
        Dim Y As Integer = e.y
        ' Turns the click's window coordinates into image coordinates in X and Y before the zone
        ' lookup.
        m_Viewer.Client2Doc(X, Y)
        Dim Zone As CscA2iAZoneLocZone = ZoneAt(m_Viewer.GetZoneAt(X, Y))
        If Not Zone Is Nothing Then ShowZoneSettings(Zone, False)
    End Sub

    Private Sub ShowZoneSettings(ByVal Zone As CscA2iAZoneLocZone, ByVal IsNewZone As Boolean)
        Using Settings As New dlgZoneSettings
            Settings.Init(Zone, m_ZoneLoc, m_XDoc, m_Project, m_dlgLocZone, IsNewZone)
            Settings.ShowDialog(Me)
            ' Only a change made in the settings dialog marks the locator dialog as modified.
            If Settings.Modified Then m_dlgLocZone.ModifiedFromViewer()
        End Using
        ' The dialog updates its tabs and this window's zones (a new name, place or page).
        BeginInvoke(New MethodInvoker(AddressOf m_dlgLocZone.UpdateZones))
    End Sub

    Private Sub btnPrevDoc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrevDoc.Click
        RaiseEvent PrevDocPressed()
        ' The host always gets the event; only for samples is the locator dialog also told.
        If m_IsSample Then m_dlgLocZone.PrevDocPressed()
    End Sub

    Private Sub btnNextDoc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNextDoc.Click
        RaiseEvent NextDocPressed()
        If m_IsSample Then m_dlgLocZone.NextDocPressed()
    End Sub

    Private Sub btnPrevPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrevPage.Click
        ' The page changes first, so the event carries the new index; at the first page ShowPage
        ' ignores -1 and the event repeats the current index.
        ShowPage(m_Page - 1)
        RaiseEvent PrevPagePressed(m_Page)
    End Sub

    Private Sub btnNextPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNextPage.Click
        ShowPage(m_Page + 1)
        RaiseEvent NextPagePressed(m_Page)
    End Sub

    Private Sub frmZoneView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then RaiseEvent ShowHelp(HELP_CONTEXT_ID_VIEWER)
    End Sub

    Private Sub frmZoneView_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Tells the host whenever the window is shown or hidden, including the hiding done by
        ' FormClosing.
        RaiseEvent ShowOrHideCalled(Visible)
    End Sub

    ''' <summary>
    ''' The window closes with the dialog only: closing it by hand hides it.
    ''' </summary>
    Private Sub frmZoneView_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any other close reason, such as the owner closing, lets the window close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

End Class
