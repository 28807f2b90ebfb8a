' Lets the user place a rectangular graphic anchor on the page image and set a match threshold,
' working on a scratch proxy that is only copied to the general proxy on Save. Initialize stores
' both proxies and the viewer, then checks the stored rectangle and replaces it with a centred
' default when it is unusable. It then draws the rectangle as the viewer's only zone and
' subscribes to move and resize events. From then on, viewer edits and threshold edits flow into
' the scratch proxy. Deinitialize detaches the viewer handlers and should pair with each
' Initialize.
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Cascade.Image
Imports Galtarix.Locator.Viewer

Public Class ctlGraphicAnchorType
    Implements IAnchorPropertiesControl

    Private _anchorTypeProxy As AnchorZoneProxy = Nothing
    Private _anchorZoneGeneralProxy As AnchorZoneProxy = Nothing
    Private _viewer As AxMpsViewer = Nothing
    ''' <summary>
    ''' Starts True so that ValueChanged events raised while the form is built, or by Initialize
    ''' setting numThreshold.Value, are not written back into the proxy.
    ''' </summary>
    Private _isInitializing As Boolean = True

    Public Event ShowHelp As IAnchorPropertiesControl.ShowHelpEventHandler Implements IAnchorPropertiesControl.ShowHelp

    Public ReadOnly Property Modified As Boolean Implements IAnchorPropertiesControl.Modified
        Get
            ' Reads the scratch proxy, so it can only be queried after Initialize has assigned
            ' _anchorTypeProxy.
            Return _anchorTypeProxy.IsModified
        End Get
    End Property

    Public ReadOnly Property IsInvalid As Boolean Implements IAnchorPropertiesControl.IsInvalid
        Get
            Return False
        End Get
    End Property

    Public Sub Initialize(cscProject As Galtarix.Cascade.Project.CscProject, advZoneLoc As Galtarix.Cascade.AdvZoneLoc.CscAdvZoneLocator, ByRef anchorTypeProxy As AnchorZoneProxy, ByRef anchorZoneGeneralProxy As AnchorZoneProxy, ByRef viewer As AxMpsViewer) Implements IAnchorPropertiesControl.Initialize

        _isInitializing = True

        _anchorTypeProxy = anchorTypeProxy
        _anchorZoneGeneralProxy = anchorZoneGeneralProxy
        _viewer = viewer
        ' The user may move and resize the one anchor zone but not add or remove zones, so the
        ' viewer keeps exactly one zone for the anchor.
        _viewer.AllowDeletion = False
        _viewer.AllowInsert = False
        _viewer.AllowMove = True
        _viewer.AllowResize = True
        _viewer.AllowSelection = True
        _viewer.AllowZoom = True

        ' Each Initialize adds another pair of handlers, so Deinitialize must run between calls or
        ' every move would be applied more than once.
        AddHandler _viewer.ZoneMoved, AddressOf OnViewerZoneMoved
        AddHandler _viewer.ZoneResized, AddressOf OnViewerZoneResized

        ToolTipManager.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Indented
        Dim anchorThresholdText As String = My.Resources.Anchoring_lng.TTI_Threshold
        Dim toolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, anchorThresholdText, Infragistics.Win.DefaultableBoolean.True)
        ToolTipManager.SetUltraToolTip(numThreshold, toolTipInfo)
        ToolTipManager.SetUltraToolTip(lblThreshold, toolTipInfo)
        ToolTipManager.SetUltraToolTip(lblPercent, toolTipInfo)

        ' Assigned while _isInitializing is still True, so the resulting ValueChanged does not
        ' write back into the proxy.
        numThreshold.Value = _anchorTypeProxy.Threshold

        Dim anchorOutsidePDFSpecified As Boolean = (_anchorTypeProxy.AnchorLeft < 0)
        Dim anchorNotSpecified As Boolean = ((_anchorTypeProxy.AnchorLeft = 0) And (_anchorTypeProxy.AnchorTop = 0) And (_anchorTypeProxy.AnchorWidth = 0) And (_anchorTypeProxy.AnchorHeight = 0))
        Dim anchorOutOfBounds As Boolean = _anchorTypeProxy.OutOfBounds
        ' A negative left edge, an all-zero rectangle or the proxy's OutOfBounds flag each
        ' triggers the default rectangle.
        If anchorOutsidePDFSpecified Or anchorNotSpecified Or anchorOutOfBounds Then
            ' ensure, that the anchor rectangle is within the page
            Dim document As CscImage = CType(_viewer.Document, CscImage)
            ' The empty rectangle at the page centre is grown by at most 50 by 25 on each side.
            ' For a 2480 by 3508 page this gives Left 1190, Top 1729, Width 100, Height 50. For a
            ' 60 by 30 page the half sizes are capped at 30 and 15, so the rectangle covers the
            ' whole page.
            Dim anchorRect As New Rectangle(CInt(document.Width / 2), CInt(document.Height / 2), 0, 0)
            Dim halfWidth As Integer = Math.Min(50, CInt(document.Width / 2))
            Dim halfHeight As Integer = Math.Min(25, CInt(document.Height / 2))
            anchorRect.Inflate(halfWidth, halfHeight)

            _anchorTypeProxy.AnchorLeft = anchorRect.Left
            _anchorTypeProxy.AnchorTop = anchorRect.Top
            _anchorTypeProxy.AnchorWidth = anchorRect.Width
            _anchorTypeProxy.AnchorHeight = anchorRect.Height
        End If

        ' Any previous zones are removed, so the appended zone is the only one and its reported
        ' index is the one OnRepositionZone reads.
        _viewer.Zones.Clear()
        Dim newZone As MpsSelectionZone = _viewer.Zones.Append(_anchorTypeProxy.AnchorLeft, _anchorTypeProxy.AnchorTop, _anchorTypeProxy.AnchorWidth, _anchorTypeProxy.AnchorHeight, "")
        newZone.Transparent = True
        newZone.BorderWidth = 2
        newZone.BorderColor = AnchorDrawer.DefaultAnchorColor

        _isInitializing = False
    End Sub

    Public Sub Deinitialize() Implements IAnchorPropertiesControl.Deinitialize
        RemoveHandler _viewer.ZoneMoved, AddressOf OnViewerZoneMoved
        RemoveHandler _viewer.ZoneResized, AddressOf OnViewerZoneResized
    End Sub

    Public Sub Save() Implements IAnchorPropertiesControl.Save
        ' Copies the type, threshold and rectangle from the scratch proxy into the general proxy.
        ' The centre coordinates are set to 0 instead of being derived from the rectangle.
        _anchorZoneGeneralProxy.AnchorType = _anchorTypeProxy.AnchorType
        _anchorZoneGeneralProxy.Threshold = _anchorTypeProxy.Threshold
        _anchorZoneGeneralProxy.AnchorLeft = _anchorTypeProxy.AnchorLeft
        _anchorZoneGeneralProxy.AnchorTop = _anchorTypeProxy.AnchorTop
        _anchorZoneGeneralProxy.AnchorWidth = _anchorTypeProxy.AnchorWidth
        _anchorZoneGeneralProxy.AnchorHeight = _anchorTypeProxy.AnchorHeight
        _anchorZoneGeneralProxy.AnchorCenterX = 0
        _anchorZoneGeneralProxy.AnchorCenterY = 0
    End Sub

    Public Sub Find() Implements IAnchorPropertiesControl.Find
    End Sub

    Public Sub OnChangeAnchorZoneCoordinates() Implements IAnchorPropertiesControl.OnChangeAnchorZoneCoordinates
    End Sub

    Public Sub OnChangeAnchorZonePageIndex() Implements IAnchorPropertiesControl.OnChangeAnchorZonePageIndex
    End Sub

    Public Sub OnChangeAnchorZoneImageCleanupProfiles() Implements IAnchorPropertiesControl.OnChangeAnchorZoneImageCleanupProfiles
    End Sub

    Public Sub GetAnchorMinMax(ByRef minWidthInMilliMeter As Double, ByRef maxWidthInMilliMeter As Double, ByRef minHeightInMilliMeter As Double, ByRef maxHeightInMilliMeter As Double) Implements IAnchorPropertiesControl.GetAnchorMinMax
        ' Uses the right and bottom edges (position plus size) of the current rectangle as the
        ' minimums, converted with the matching horizontal or vertical resolution. For example,
        ' Left 1190 plus Width 100 gives 1290 before conversion.
        minWidthInMilliMeter = UnitOfMeasurementConverter.ToMillimeter(_anchorTypeProxy.AnchorLeft + _anchorTypeProxy.AnchorWidth, _anchorTypeProxy.XRes)
        minHeightInMilliMeter = UnitOfMeasurementConverter.ToMillimeter(_anchorTypeProxy.AnchorTop + _anchorTypeProxy.AnchorHeight, _anchorTypeProxy.YRes)
    End Sub

    Private Sub OnViewerZoneMoved(sender As System.Object, e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneMovedEvent)
        OnRepositionZone(e.zoneIndex)
    End Sub

    Private Sub OnViewerZoneResized(sender As System.Object, e As Galtarix.Memphis.Viewer._IMpsViewerEvents_ZoneResizedEvent)
        OnRepositionZone(e.zoneIndex)
    End Sub

    ''' <summary>
    ''' Copies the zone's geometry as the viewer reports it after a move or resize, with no clamping
    ''' to the page.
    ''' </summary>
    Private Sub OnRepositionZone(viewerZoneIndex As Integer)
        Dim zone As MpsSelectionZone = _viewer.Zones.Item(viewerZoneIndex)
        _anchorTypeProxy.AnchorLeft = zone.Left
        _anchorTypeProxy.AnchorTop = zone.Top
        _anchorTypeProxy.AnchorWidth = zone.Width
        _anchorTypeProxy.AnchorHeight = zone.Height
    End Sub

    Private Sub numThreshold_ValueChanged(sender As Object, e As EventArgs) Handles numThreshold.ValueChanged
        If Not _isInitializing Then
            ' Convert.ToInt32 rounds a fractional value to the nearest integer, with ties going to
            ' the even integer, so 50.5 is stored as 50.
            _anchorTypeProxy.Threshold = Convert.ToInt32(numThreshold.Value)
        End If
    End Sub
End Class
