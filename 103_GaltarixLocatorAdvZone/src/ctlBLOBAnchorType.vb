' Edits a BLOB anchor by linking a working anchor proxy, a general proxy and an image viewer. The
' anchor rectangle is shown as one selection zone that the user can move or resize, while
' threshold edits go straight to the general proxy. Initialize must run first: it hooks the viewer
' events that Deinitialize removes, replaces a missing or out-of-bounds anchor with a box centred
' in the image, and clears the modified flag. Save then copies the edited rectangle into the
' general proxy and tags it as a BLOB anchor.
Imports System.Resources
Imports Galtarix.Memphis.Viewer

Public Class ctlBLOBAnchorType
    Implements IAnchorPropertiesControl

    ''' <summary>
    ''' Localized strings come from the _lng resources in the assembly that holds
    ''' ctlGraphicAnchorType.
    ''' </summary>
    Private m_ResMgr As New ResourceManager("Galtarix.Locator.AdvZone.ctlBLOBAnchorType_lng", GetType(ctlGraphicAnchorType).Module.Assembly)

    Private m_Proxy As AnchorZoneProxy = Nothing
    Private m_ProxyGeneral As AnchorZoneProxy = Nothing
    Private m_Viewer As AxMpsViewer = Nothing
    ''' <summary>
    ''' Stays True while Initialize runs, so setting numThreshold.Value there is not counted as a
    ''' user edit.
    ''' </summary>
    Private m_bInitialize As Boolean = True
    Private m_bModified As Boolean = False

    Public ReadOnly Property Modified() As Boolean Implements IAnchorPropertiesControl.Modified
        Get
            Return m_bModified
        End Get
    End Property

    Public ReadOnly Property Empty() As Boolean Implements IAnchorPropertiesControl.Empty
        Get
            ' Never reports empty, because Initialize supplies a default rectangle whenever the
            ' stored one is invalid.
            Return False
        End Get
    End Property

    Public Sub Initialize(ByVal Project As Galtarix.Cascade.Project.CscProject, ByVal ZoneLoc As Galtarix.Cascade.AdvZoneLoc.CscAdvZoneLocator, ByRef Proxy As AnchorZoneProxy, ByRef ProxyGeneral As AnchorZoneProxy, ByRef Viewer As AxMpsViewer, ByVal bFirstInitialize As Boolean) Implements IAnchorPropertiesControl.Initialize
        Dim bAnchorLeftInvalid As Boolean
        Dim bAnchorRectEmpty As Boolean
        Dim bOutOfBounds As Boolean
        Dim Zone As MpsSelectionZone
        Dim img As Galtarix.Cascade.Image.CscImage
        Dim rec As Rectangle
        Dim minSizeX, minSizeY As Integer

        m_bInitialize = True

        m_Proxy = Proxy
        m_ProxyGeneral = ProxyGeneral
        m_Viewer = Viewer

        m_Viewer.AllowDeletion = False
        m_Viewer.AllowInsert = False
        m_Viewer.AllowMove = True
        m_Viewer.AllowResize = True
        m_Viewer.AllowSelection = True
        m_Viewer.AllowZoom = True

        AddHandler m_Viewer.ZoneMoved, AddressOf OnViewerZoneMoved
        AddHandler m_Viewer.ZoneResized, AddressOf OnViewerZoneResized

        'initialize resources
        grpBLOBAnchorImage.Text = m_ResMgr.GetString("BLOBSettings")
        lblThreshold.Text = m_ResMgr.GetString("lblThreshold")

        ' set properties of ToolTipManager
        ToolTipManager.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted

        Dim toolTipinfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Warning, m_ResMgr.GetString("TTI_Threshold"), Infragistics.Win.DefaultableBoolean.True)
        ToolTipManager.SetUltraToolTip(numThreshold, toolTipinfo)
        ToolTipManager.SetUltraToolTip(lblThreshold, toolTipinfo)
        ToolTipManager.SetUltraToolTip(lblPercent, toolTipinfo)

        ' init proxy values
        If Not bFirstInitialize Then m_ProxyGeneral.Threshold = 70
        numThreshold.Value = m_ProxyGeneral.Threshold

        ' set modified flag to false
        m_bModified = False

        'check the conditions for the invalid anchors
        bAnchorLeftInvalid = m_Proxy.AnchorLeft < 0
        ' An all-zero rectangle is treated as an anchor that was never set.
        bAnchorRectEmpty = (m_Proxy.AnchorLeft = 0) And (m_Proxy.AnchorTop = 0) And (m_Proxy.AnchorWidth = 0) And (m_Proxy.AnchorHeight = 0)
        bOutOfBounds = m_Proxy.OutOfBounds

        If bAnchorLeftInvalid Or bAnchorRectEmpty Or bOutOfBounds Then
            img = m_Viewer.Document
            ' A zero-size rectangle at the image centre is grown on every side, so width and
            ' height become twice the inflate amounts.
            rec = New Rectangle(CInt(img.Width / 2), CInt(img.Height / 2), 0, 0)

            minSizeX = CInt(Math.Min(50, CInt(img.Width / 2))) 'width
            minSizeY = CInt(Math.Min(25, CInt(img.Height / 2))) 'height
            ' Example: a 1000x600 image gives left 450, top 275, width 100, height 50. A 60x30
            ' image caps the amounts at 30 and 15, so the box covers the whole image.
            rec.Inflate(minSizeX, minSizeY)

            m_Proxy.AnchorLeft = rec.Left
            m_Proxy.AnchorTop = rec.Top
            m_Proxy.AnchorWidth = rec.Width
            m_Proxy.AnchorHeight = rec.Height
            ' The proxy changed without any user action, so the change still has to be reported as
            ' unsaved.
            m_bModified = True
        End If

        ' Add the selection zone to the viewer
        m_Viewer.Zones.Clear()
        Zone = m_Viewer.Zones.Append(m_Proxy.AnchorLeft, m_Proxy.AnchorTop, m_Proxy.AnchorWidth, m_Proxy.AnchorHeight, "")
        Zone.Transparent = True
        Zone.BorderWidth = 2
        Zone.BorderColor = AnchorDrawer.DefaultAnchorColor

        ' init finished
        m_bInitialize = False
    End Sub

    Public Sub Deinitialize() Implements IAnchorPropertiesControl.Deinitialize
        ' These calls undo the AddHandler calls in Initialize; without them a later Initialize
        ' would attach a second set of handlers.
        RemoveHandler m_Viewer.ZoneMoved, AddressOf OnViewerZoneMoved
        RemoveHandler m_Viewer.ZoneResized, AddressOf OnViewerZoneResized
    End Sub

    Public Sub Save() Implements IAnchorPropertiesControl.Save
        ' init the proxy
        m_ProxyGeneral.AnchorType = Galtarix.Cascade.AdvZoneLoc.CscAdvZoneLocAnchorType.CSC_AdvZoneLoc_Anchor_BLOB
        m_ProxyGeneral.AnchorLeft = m_Proxy.AnchorLeft
        m_ProxyGeneral.AnchorTop = m_Proxy.AnchorTop
        m_ProxyGeneral.AnchorWidth = m_Proxy.AnchorWidth
        m_ProxyGeneral.AnchorHeight = m_Proxy.AnchorHeight
        ' The centre coordinates are cleared because this control tracks only the rectangle.
        m_ProxyGeneral.AnchorCenterX = 0
        m_ProxyGeneral.AnchorCenterY = 0
    End Sub

    Public Sub Find() Implements IAnchorPropertiesControl.Find
        ' no find available
    End Sub

    Public Sub GetAnchorMinMax(ByRef MinWidthMM As Double, ByRef MaxWidthMM As Double, ByRef MinHeightMM As Double, ByRef MaxHeightMM As Double) Implements IAnchorPropertiesControl.GetAnchorMinMax
        ' Only the minimums are filled, and the Max arguments keep the caller's values. The
        ' anchor's right and bottom edges (for example 450 + 100 = 550 px) are converted to
        ' millimetres, with True for the horizontal edge and False for the vertical one.
        MinWidthMM = m_Proxy.PixelToMm(m_Proxy.AnchorLeft + m_Proxy.AnchorWidth, True)
        MinHeightMM = m_Proxy.PixelToMm(m_Proxy.AnchorTop + m_Proxy.AnchorHeight, False)
    End Sub

    Private Sub OnViewerZoneMoved(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneMovedEvent)
        OnRepositionZone(e.zoneIndex)
    End Sub

    Private Sub OnViewerZoneResized(ByVal sender As Object, ByVal e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneResizedEvent)
        OnRepositionZone(e.zoneIndex)
    End Sub

    ''' <summary>
    ''' Move and resize both come here; the zone is read back by index and its whole rectangle is
    ''' copied, since either event can change position.
    ''' </summary>
    Private Sub OnRepositionZone(ByVal Idx As Integer)
        Dim SelZone As MpsSelectionZone

        SelZone = m_Viewer.Zones(Idx)

        m_Proxy.AnchorLeft = SelZone.Left
        m_Proxy.AnchorTop = SelZone.Top
        m_Proxy.AnchorWidth = SelZone.Width
        m_Proxy.AnchorHeight = SelZone.Height

        m_bModified = True
    End Sub

    Private Sub numThreshold_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numThreshold.ValueChanged
        ' Writes only user edits; changes made during Initialize are skipped.
        If Not m_bInitialize Then
            m_ProxyGeneral.Threshold = CInt(numThreshold.Value)
            m_bModified = True
        End If
    End Sub
End Class
