' Lets the user pick a structural anchor, either a line pattern or a solid black box, from the
' candidates found on the image in the viewer. Initialize stores the working proxy, the general
' proxy and the viewer, locks the viewer to zoom only, loads the proxy's search limits into the
' input controls and runs Find. Find sets up the line-pattern finder and the box finder from the
' working proxy, hands their results to the AnchorDrawer, fills the list and flags empty or
' duplicate results. Selecting a list item writes that item's geometry into the working proxy, and
' Save later copies the proxy's fields into the general proxy. The _isInitializing flag keeps
' control change events from editing the proxy or rerunning Find while values are being loaded.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.Forms

Public Class ctlStructureAnchorType
    Implements IAnchorPropertiesControl

    ''' <summary>
    ''' Converts a finder line pattern into the anchor type stored in the proxy. CscNoLine maps to
    ''' CscUnknownAnchorType. It is shared and filled once by the Shared Sub New.
    ''' </summary>
    Private Shared ReadOnly MapLineAnchor As New Dictionary(Of CscLinePatternType, CscAdvZoneLocAnchorType)
    ''' <summary>
    ''' Reverse of MapLineAnchor, used to rebuild a line-pattern object from a stored anchor type.
    ''' It has no key for CscSolidBlackBox, so callers must send that type down a separate path.
    ''' Indexing it with any anchor type that has no key throws KeyNotFoundException.
    ''' </summary>
    Private Shared ReadOnly MapAnchorLine As New Dictionary(Of CscAdvZoneLocAnchorType, CscLinePatternType)

    ''' <summary>
    ''' Working copy that this control reads and edits. The general proxy sees its values only when
    ''' Save runs.
    ''' </summary>
    Private _anchorTypeProxy                As AnchorZoneProxy = Nothing
    Private _anchorZoneGeneralProxy         As AnchorZoneProxy = Nothing

    Private _viewer                         As Galtarix.Memphis.Viewer.AxMpsViewer = Nothing
    Private _lineFinder                     As CscLinePatternFinder = New CscLinePatternFinderClass()
    Private _boxFinder                      As CscSolidBlackBoxFinder = New CscSolidBlackBoxFinderClass()
    ''' <summary>
    ''' Starts as True so that change events raised while control values are being set are ignored.
    ''' </summary>
    Private _isInitializing                 As Boolean = True
    Private _anchorDrawer                   As AnchorDrawer = Nothing

    Shared Sub New()
        ' CscLinePatternType ---> CscAdvZoneLocAnchorType
        MapLineAnchor(CscLinePatternType.CscVertDashedLine) = CscAdvZoneLocAnchorType.CscVertDashedLine
        MapLineAnchor(CscLinePatternType.CscVertSolidLine) = CscAdvZoneLocAnchorType.CscVertSolidLine
        MapLineAnchor(CscLinePatternType.CscHorzDashedLine) = CscAdvZoneLocAnchorType.CscHorzDashedLine
        MapLineAnchor(CscLinePatternType.CscHorzSolidLine) = CscAdvZoneLocAnchorType.CscHorzSolidLine
        MapLineAnchor(CscLinePatternType.CscBoxedLine) = CscAdvZoneLocAnchorType.CscBoxedLine
        MapLineAnchor(CscLinePatternType.CscNoLine) = CscAdvZoneLocAnchorType.CscUnknownAnchorType
        MapLineAnchor(CscLinePatternType.CscLTRTShortSlash) = CscAdvZoneLocAnchorType.CscLTRTShortSlash
        MapLineAnchor(CscLinePatternType.CscLTShortStroke) = CscAdvZoneLocAnchorType.CscLTShortStroke
        MapLineAnchor(CscLinePatternType.CscRTShortStroke) = CscAdvZoneLocAnchorType.CscRTShortStroke
        MapLineAnchor(CscLinePatternType.CscRTLTShortSlash) = CscAdvZoneLocAnchorType.CscRTLTShortSlash
        MapLineAnchor(CscLinePatternType.CscLTLongStroke) = CscAdvZoneLocAnchorType.CscLTLongStroke
        MapLineAnchor(CscLinePatternType.CscRTLongStroke) = CscAdvZoneLocAnchorType.CscRTLongStroke

        ' CscAdvZoneLocAnchorType ---> CscLinePatternType
        For Each kv In MapLineAnchor
            ' Each value in MapLineAnchor occurs only once, so no key here is overwritten and the
            ' reverse map also has twelve entries.
            MapAnchorLine(kv.Value) = kv.Key
        Next
    End Sub

    Public Event ShowHelp As IAnchorPropertiesControl.ShowHelpEventHandler Implements IAnchorPropertiesControl.ShowHelp

    Public ReadOnly Property Modified() As Boolean Implements IAnchorPropertiesControl.Modified
        Get
            ' Reports changes on the working proxy only, so it needs Initialize to have run first.
            Return _anchorTypeProxy.IsModified
        End Get
    End Property

    Public ReadOnly Property IsInvalid() As Boolean Implements IAnchorPropertiesControl.IsInvalid
        Get
            ' The list is filled only from the drawer's items, so this is true exactly when the
            ' last Find kept no candidates.
            Return rlbAnchorTypes.Items.Count = 0
        End Get
    End Property

    Public Sub Initialize(cscProject As Galtarix.Cascade.Project.CscProject, advZoneLoc As CscAdvZoneLocator,
                          ByRef anchorTypeProxy As AnchorZoneProxy, ByRef anchorZoneProxyGeneral As AnchorZoneProxy,
                          ByRef viewer As Galtarix.Memphis.Viewer.AxMpsViewer) _
        Implements IAnchorPropertiesControl.Initialize
        _isInitializing = True

        _anchorTypeProxy = anchorTypeProxy
        _anchorZoneGeneralProxy = anchorZoneProxyGeneral
        _viewer = viewer
        ' The viewer is display-only here: the user can zoom but cannot select or change zones.
        _viewer.AllowDeletion = False
        _viewer.AllowInsert = False
        _viewer.AllowMove = False
        _viewer.AllowResize = False
        _viewer.AllowSelection = False
        _viewer.AllowZoom = True

        _anchorDrawer = New AnchorDrawer(_viewer)

        ToolTipManager.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        Dim canTouchBorderTooltip = My.Resources.ctlStructureAnchorType_lng.TTI_CanTouchBorder
        Dim ui_ctlAdvZone_TTI_CanTouchBorder = _
            New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, _
                                                                  canTouchBorderTooltip, Infragistics.Win.DefaultableBoolean.True)
        Dim widthTooltip = My.Resources.ctlStructureAnchorType_lng.TTI_Width
        Dim ui_ctlAdvZone_TTI_Width = _
            New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, _
                                                                  widthTooltip, Infragistics.Win.DefaultableBoolean.True)
        Dim heightTooltip = My.Resources.ctlStructureAnchorType_lng.TTI_Height
        Dim ui_ctlAdvZone_TTI_Height = _
            New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, _
                                                                  heightTooltip, Infragistics.Win.DefaultableBoolean.True)
        Dim thresholdTooltip = My.Resources.Anchoring_lng.TTI_Threshold
        Dim ui_Anchoring_TTI_Threshold = _
            New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, _
                                                                  thresholdTooltip, Infragistics.Win.DefaultableBoolean.True)

        ToolTipManager.SetUltraToolTip(CBCanTouchBorder, ui_ctlAdvZone_TTI_CanTouchBorder)
        ToolTipManager.SetUltraToolTip(lblMinWidth, ui_ctlAdvZone_TTI_Width)
        ToolTipManager.SetUltraToolTip(cmbNumericBoxMinWidth, ui_ctlAdvZone_TTI_Width)
        ToolTipManager.SetUltraToolTip(lbMinHeight, ui_ctlAdvZone_TTI_Height)
        ToolTipManager.SetUltraToolTip(cmbNumericBoxMinHeight, ui_ctlAdvZone_TTI_Height)

        ToolTipManager.SetUltraToolTip(numThreshold, ui_Anchoring_TTI_Threshold)
        ToolTipManager.SetUltraToolTip(lblThreshold, ui_Anchoring_TTI_Threshold)
        ToolTipManager.SetUltraToolTip(lblPercent, ui_Anchoring_TTI_Threshold)

        ' Each assignment raises a ValueChanged or CheckedChanged handler. Because _isInitializing
        ' is still True, those handlers neither write back to the proxy nor call Find, so the
        ' search runs only once, at the end.
        cmbNumericBoxMinWidth.Value = _anchorTypeProxy.MinAnchorWidth
        cmbNumericBoxMinHeight.Value = _anchorTypeProxy.MinAnchorHeight
        numThreshold.Value = _anchorTypeProxy.Threshold
        CBCanTouchBorder.Checked = _anchorTypeProxy.CanTouchBorder
        _viewer.Zones.Clear()

        _isInitializing = False

        ' Runs the search with the loaded limits. Through DrawGraphicAnchorTypes this also
        ' re-selects the anchor the proxy already holds, or the first candidate if that anchor is
        ' not found.
        Find()
    End Sub

    Public Sub Deinitialize() Implements IAnchorPropertiesControl.Deinitialize
    End Sub

    Public Sub Save() Implements IAnchorPropertiesControl.Save
        ' Copies only the anchor and search fields. The general proxy keeps its other settings.
        _anchorZoneGeneralProxy.AnchorType = _anchorTypeProxy.AnchorType
        _anchorZoneGeneralProxy.Threshold = _anchorTypeProxy.Threshold
        _anchorZoneGeneralProxy.MinAnchorWidth = _anchorTypeProxy.MinAnchorWidth
        _anchorZoneGeneralProxy.MaxAnchorWidth = _anchorTypeProxy.MaxAnchorWidth
        _anchorZoneGeneralProxy.MinAnchorHeight = _anchorTypeProxy.MinAnchorHeight
        _anchorZoneGeneralProxy.MaxAnchorHeight = _anchorTypeProxy.MaxAnchorHeight
        _anchorZoneGeneralProxy.CanTouchBorder = _anchorTypeProxy.CanTouchBorder
        _anchorZoneGeneralProxy.AnchorLeft = _anchorTypeProxy.AnchorLeft
        _anchorZoneGeneralProxy.AnchorTop = _anchorTypeProxy.AnchorTop
        _anchorZoneGeneralProxy.AnchorWidth = _anchorTypeProxy.AnchorWidth
        _anchorZoneGeneralProxy.AnchorHeight = _anchorTypeProxy.AnchorHeight
        _anchorZoneGeneralProxy.AnchorCenterX = _anchorTypeProxy.AnchorCenterX
        _anchorZoneGeneralProxy.AnchorCenterY = _anchorTypeProxy.AnchorCenterY
    End Sub

    Public Sub Find() Implements IAnchorPropertiesControl.Find
        _anchorDrawer.Clear()
        ' Clearing the items also clears the selection. DrawCurrentGraphicAnchorTypes therefore
        ' later takes its "no selection" path and restores the stored anchor.
        rlbAnchorTypes.Items.Clear()
        rlbAnchorTypes.Sorted = False

        ' Assumes the viewer shows a CscImage. CType throws InvalidCastException for any other
        ' document type.
        Dim image = CType(_viewer.Document, Galtarix.Cascade.Image.CscImage)

        ' init and run line finder
        _lineFinder.Threshold = _anchorTypeProxy.Threshold / 100.0
        _lineFinder.CanTouchBorder = _anchorTypeProxy.CanTouchBorder
        _lineFinder.MaxHeightMM = _anchorTypeProxy.MaxAnchorHeight
        _lineFinder.MaxWidthMM = _anchorTypeProxy.MaxAnchorWidth
        _lineFinder.MinHeightMM = _anchorTypeProxy.MinAnchorHeight
        _lineFinder.MinWidthMM = _anchorTypeProxy.MinAnchorWidth
        _lineFinder.Find(CscLinePatternType.CscPTAll, image, 0, 0, 0, 0)
        _anchorDrawer.AddResultsFromLinePatternFinder(_lineFinder, 0, 0)

        ' init and run box finder
        _boxFinder.Threshold = _anchorTypeProxy.Threshold / 100.0
        _boxFinder.MaxHeightMM = _anchorTypeProxy.MaxAnchorHeight
        _boxFinder.MaxWidthMM = _anchorTypeProxy.MaxAnchorWidth
        _boxFinder.MinHeightMM = _anchorTypeProxy.MinAnchorHeight
        _boxFinder.MinWidthMM = _anchorTypeProxy.MinAnchorWidth
        _boxFinder.Find(image, 0, 0, 0, 0)
        _anchorDrawer.AddResultsFromBoxFinder(_boxFinder, 0, 0)

        ' Filter out equal anchor types
        Dim equalsCounter = _anchorDrawer.FilterOutEquals()
        _anchorDrawer.Update()
        ' Sorted was switched off above, so list index i matches drawer item i.
        For i = 0 To _anchorDrawer.Items.Count - 1 Step 1
            rlbAnchorTypes.Items.Add(_anchorDrawer.Items(i))
        Next

        ' There are three outcomes. With no candidates, an error icon appears; with duplicates
        ' removed, a warning icon appears; otherwise no icon appears. Each branch clears both
        ' providers first, so at most one icon is visible.
        If _anchorDrawer.Items.Count <= 0 Then
            ErrorProvider.Clear()
            ErrorProvider_Warning.Clear()
            ErrorProvider.SetIconAlignment(lbAvalibleAnchorTypes, ErrorIconAlignment.MiddleRight)
            ErrorProvider.SetError(lbAvalibleAnchorTypes, My.Resources.ctlStructureAnchorType_lng.WARNING_NoAnchor)
        ElseIf equalsCounter > 0 Then
            ErrorProvider.Clear()
            ErrorProvider_Warning.Clear()
            ErrorProvider_Warning.SetIconAlignment(lbAvalibleAnchorTypes, ErrorIconAlignment.MiddleRight)
            ErrorProvider_Warning.SetError(lbAvalibleAnchorTypes, My.Resources.ctlStructureAnchorType_lng.WARNING_EqualAnchors)
        Else
            ErrorProvider.Clear()
            ErrorProvider_Warning.Clear()
        End If

        DrawGraphicAnchorTypes()
    End Sub

    Public Sub OnChangeAnchorZoneCoordinates() Implements IAnchorPropertiesControl.OnChangeAnchorZoneCoordinates
    End Sub

    Public Sub OnChangeAnchorZonePageIndex() Implements IAnchorPropertiesControl.OnChangeAnchorZonePageIndex
    End Sub

    Public Sub OnChangeAnchorZoneImageCleanupProfiles() Implements IAnchorPropertiesControl.OnChangeAnchorZoneImageCleanupProfiles
    End Sub

    ''' <summary>
    ''' Empty, so the ByRef arguments come back with the caller's own values.
    ''' </summary>
    Public Sub GetAnchorMinMax(ByRef minWidthInMilliMeter As Double, ByRef maxWidthInMilliMeter As Double, ByRef minHeightInMilliMeter As Double, ByRef maxHeightInMilliMeter As Double) Implements IAnchorPropertiesControl.GetAnchorMinMax
    End Sub

    Private Sub DrawGraphicAnchorTypes()
        _anchorDrawer.Update()
        DrawCurrentGraphicAnchorTypes()
    End Sub

    ''' <summary>
    ''' With nothing selected, this rebuilds a finder-style object from the proxy's stored geometry
    ''' and looks for the list entry equal to it. With an item selected, it copies that item's
    ''' geometry into the proxy instead.
    ''' </summary>
    Private Sub DrawCurrentGraphicAnchorTypes()
        Dim selectedItem = rlbAnchorTypes.SelectedItem
        If selectedItem Is Nothing Then
            Dim proxyObject As Object
            ' A solid black box has no line pattern and no center, so it gets its own info object.
            ' Every other stored type goes through MapAnchorLine.
            If _anchorTypeProxy.AnchorType = CscAdvZoneLocAnchorType.CscSolidBlackBox Then
                Dim box As CscSolidBlackBoxInfo = New CscSolidBlackBoxInfoClass()
                box.StartX = _anchorTypeProxy.AnchorLeft
                box.StartY = _anchorTypeProxy.AnchorTop
                box.Width = _anchorTypeProxy.AnchorWidth
                box.Height = _anchorTypeProxy.AnchorHeight

                proxyObject = box
            Else
                Dim anchor As CscLinePatternInfo = New CscLinePatternInfoClass()
                anchor.LinePatternType = MapAnchorLine(_anchorTypeProxy.AnchorType)
                anchor.StartX = _anchorTypeProxy.AnchorLeft
                anchor.StartY = _anchorTypeProxy.AnchorTop
                anchor.Width = _anchorTypeProxy.AnchorWidth
                anchor.Height = _anchorTypeProxy.AnchorHeight
                anchor.CenterX = _anchorTypeProxy.AnchorCenterX
                anchor.CenterY = _anchorTypeProxy.AnchorCenterY

                proxyObject = anchor
            End If

            ' The object is wrapped with id 0 only so that EqualsItem can compare it with the list
            ' entries.
            Dim findedItem As New GraphicItem(0L, proxyObject, 0, 0)
            Dim findedIndex As Integer = -1
            For i = 0 To rlbAnchorTypes.Items.Count - 1 Step 1
                If DirectCast(rlbAnchorTypes.Items(i), GraphicItem).EqualsItem(findedItem) Then
                    findedIndex = i
                    Exit For
                End If
            Next

            ' If the stored anchor is no longer among the results, for example after the threshold
            ' changed, the first candidate is used instead.
            If findedIndex < 0 And rlbAnchorTypes.Items.Count > 0 Then
                findedIndex = 0
            End If

            If findedIndex >= 0 Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which calls this method again
                ' with a selection. That second call writes the item into the proxy and refreshes
                ' the viewer, so this call returns early.
                rlbAnchorTypes.SelectedIndex = findedIndex
                Return
            Else
                ' No candidates remain, so the proxy is reset to an unknown type with zero
                ' geometry. A later Save stores that reset state.
                _anchorTypeProxy.AnchorType = CscAdvZoneLocAnchorType.CscUnknownAnchorType
                _anchorTypeProxy.AnchorLeft = 0
                _anchorTypeProxy.AnchorTop = 0
                _anchorTypeProxy.AnchorWidth = 0
                _anchorTypeProxy.AnchorHeight = 0
                _anchorTypeProxy.AnchorCenterX = 0
                _anchorTypeProxy.AnchorCenterY = 0
            End If
        Else
            ' GraphicItem
            Dim graphicItemCurrentItem = DirectCast(selectedItem, GraphicItem)
            ' Tells the drawer which item to highlight on the viewer.
            _anchorDrawer.SelectedItemId = graphicItemCurrentItem.Id

            ' LinePattern
            If TypeOf graphicItemCurrentItem.Item Is CscLinePatternInfo Then
                Dim anchor = DirectCast(graphicItemCurrentItem.Item, CscLinePatternInfo)
                ' A CscNoLine result would be stored here as CscUnknownAnchorType.
                _anchorTypeProxy.AnchorType = MapLineAnchor(anchor.LinePatternType)
                _anchorTypeProxy.AnchorLeft = anchor.StartX
                _anchorTypeProxy.AnchorTop = anchor.StartY
                _anchorTypeProxy.AnchorWidth = anchor.Width
                _anchorTypeProxy.AnchorHeight = anchor.Height
                _anchorTypeProxy.AnchorCenterX = anchor.CenterX
                _anchorTypeProxy.AnchorCenterY = anchor.CenterY
            ElseIf TypeOf graphicItemCurrentItem.Item Is CscSolidBlackBoxInfo Then
                ' box
                Dim box = DirectCast(graphicItemCurrentItem.Item, CscSolidBlackBoxInfo)
                _anchorTypeProxy.AnchorType = CscAdvZoneLocAnchorType.CscSolidBlackBox
                _anchorTypeProxy.AnchorLeft = box.StartX
                _anchorTypeProxy.AnchorTop = box.StartY
                _anchorTypeProxy.AnchorWidth = box.Width
                _anchorTypeProxy.AnchorHeight = box.Height
                ' Boxes carry no center point, so the center fields are zeroed.
                _anchorTypeProxy.AnchorCenterX = 0
                _anchorTypeProxy.AnchorCenterY = 0
            End If
        End If

        _viewer.Refresh()
        UpdateControls()
    End Sub

    Private Sub UpdateControls()
    End Sub

    Private Sub rlbAnchorTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rlbAnchorTypes.SelectedIndexChanged
        If Not _isInitializing Then
            ' Only the selection changes here. The search is not rerun.
            DrawCurrentGraphicAnchorTypes()
        End If
    End Sub

    Private Sub cmbNumericBoxMinWidth_ValueChanged(sender As Object, e As EventArgs) Handles cmbNumericBoxMinWidth.ValueChanged
        If Not _isInitializing Then
            ' Every limit change writes the new value to the proxy and then reruns the full
            ' search. The selection then falls back to the stored anchor or to the first
            ' candidate.
            _anchorTypeProxy.MinAnchorWidth = Convert.ToDouble(cmbNumericBoxMinWidth.Value)
            Find()
        End If
    End Sub

    Private Sub cmbNumericBoxMinLength_ValueChanged(sender As Object, e As EventArgs) Handles cmbNumericBoxMinHeight.ValueChanged
        If Not _isInitializing Then
            _anchorTypeProxy.MinAnchorHeight = Convert.ToDouble(cmbNumericBoxMinHeight.Value)
            Find()
        End If
    End Sub

    Private Sub numThreshold_ValueChanged(sender As Object, e As EventArgs) Handles numThreshold.ValueChanged
        If Not _isInitializing Then
            ' Convert.ToInt32 rounds to the nearest integer, sending exact halves to even: 72.5
            ' becomes 72.
            _anchorTypeProxy.Threshold = Convert.ToInt32(numThreshold.Value)
            Find()
        End If
    End Sub

    Private Sub CBCanTouchBorder_CheckedChanged(sender As Object, e As EventArgs) Handles CBCanTouchBorder.CheckedChanged
        If Not _isInitializing Then
            ' This flag reaches only the line finder on the next Find.
            _anchorTypeProxy.CanTouchBorder = CBCanTouchBorder.Checked
            Find()
        End If
    End Sub
End Class
