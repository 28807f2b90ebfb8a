' A user control for editing which anchor zones are mapped to one or more selected zones of a zone
' locator, and how many of those anchors must be found. Init stores the locator and zone list,
' resets both grids, fills them depending on whether every selected zone already shares the same
' anchor set, and then builds the valid-anchor combo box. Adding or removing a row (by button or
' double-click) moves it between the available grid and the mapping grid, rebuilds the combo,
' raises Modified, and then Save rewrites the locator's mappings for every selected zone from the
' mapping grid. The m_bInit flag keeps the combo's change handler from writing to the zones while
' Init fills it.
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Cascade.AdvZoneLoc.CscAdvZoneLocConstants

Public Class ctlAnchorMapping

    Public Event ModifiedAnchor()
    ''' <summary>
    ''' Raised after every add, remove or valid-anchor change made by the user.
    ''' </summary>
    Public Event Modified()

#Region "Member Variables"
    ''' <summary>
    ''' Locator whose AnchorZones list feeds the grids and whose AnchorMappings list Save rewrites.
    ''' </summary>
    Dim m_ZoneLoc As CscAdvZoneLocator
    ''' <summary>
    ''' First zone of the selection; only its ValidAnchorCount decides which combo entry is
    ''' preselected.
    ''' </summary>
    Dim m_CurrentZone As CscAdvZoneLocZone
    ''' <summary>
    ''' Set by add, remove and combo changes; the click handlers call Save only when it is true.
    ''' </summary>
    Dim m_Modified As Boolean
    ''' <summary>
    ''' True only while Init runs, so the combo's SelectedIndexChanged handler ignores the
    ''' selections made while filling it.
    ''' </summary>
    Dim m_bInit As Boolean

    ''' <summary>
    ''' The caller's list object itself, so Save and the combo handler write straight into the
    ''' caller's zone objects.
    ''' </summary>
    Dim m_vListOfZones As List(Of CscAdvZoneLocZone)

#End Region

    Public Sub New()

        ' required for VS Windows.Forms Designer support
        InitializeComponent()

        ' code for make transparent background colour if control is
        ' placed on in other panel
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        BackColor = System.Drawing.Color.Transparent

    End Sub

#Region "Public Methods"

    ''' <summary>
    ''' Returns without changing any state when there are no zones or no locator. The order of steps
    ''' matters: grids are reset before rows are added, and the combo is built last because its
    ''' entries depend on how many rows the mapping grid holds.
    ''' </summary>
    Public Sub Init(ByVal oZoneLoc As CscAdvZoneLocator, ByVal aCurrentZones As List(Of CscAdvZoneLocZone))
        If aCurrentZones.Count = 0 Or oZoneLoc Is Nothing Then
            Return
        End If

        ' Must be set before InitValidAnchorComboBox runs, or the selection made there would
        ' overwrite ValidAnchorCount on every selected zone.
        m_bInit = True

        m_ZoneLoc = oZoneLoc
        m_CurrentZone = aCurrentZones.Item(0)
        Me.m_vListOfZones = aCurrentZones

        ToolTipManager.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Small
        ' Attaches the localized required-anchors hint as a tooltip on the valid-anchor combo box.
        Dim strTip As String = My.Resources.ctlAnchorMapping_lng.TTI_RequiredAnchors
        Dim ToolTipInfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("TTI_Header", Infragistics.Win.ToolTipImage.Info, strTip, Infragistics.Win.DefaultableBoolean.True)
        ToolTipManager.SetUltraToolTip(cbValidAnchor, ToolTipInfo)

        InitialUpdate()

        'Init Anchor Mapping WorkspFlow
        InitAvailableAnchors()

        InitValidAnchorComboBox()

        m_bInit = False
    End Sub

    ''' <summary>
    ''' Empties both grids and gives them their two-column layout; the rows are added later by
    ''' InitAvailableAnchors.
    ''' </summary>
    Public Sub InitialUpdate()
        TreeGridAZInit() '"ZoneNames" 
        TreeGridMapInit() 'Init Anchor Mapping TreeGrid
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Reads the mapping count from m_ZoneLoc, so the locator must already be set through Init or
    ''' the ZoneLoc property.
    ''' </summary>
    Public Sub UpdateControls()
        Dim AnchorCount As Integer
        AnchorCount = m_ZoneLoc.AnchorMappings.Count
    End Sub

    ''' <summary>
    ''' Refreshes only when the control is being activated; a False argument does nothing.
    ''' </summary>
    Public Sub Activate(ByVal Activate As Boolean)
        If Activate Then
            UpdateControls()
        End If
    End Sub


    ' Save data to CscZoneLocator
    Private Sub Save()

        ' For each selected zone, first deletes all of its existing mappings and then appends one
        ' mapping per mapping-grid row. A row is matched to an anchor zone by the name in column
        ' 0.
        Dim anchorMapping As CscAdvZoneLocAnchorMapping
        For Each zone As CscAdvZoneLocZone In m_vListOfZones
            ' remove previous mapping
            Dim strAnchorZoneName As String
            ' Walks backwards so that removing an entry does not shift entries still to be
            ' visited. For example, with matches at 2 and 3, removing 3 and then 2 works, whereas
            ' a forward walk would skip the entry that moved into slot 2.
            For lIndex As Integer = (m_ZoneLoc.AnchorMappings.Count - 1) To 0 Step -1
                anchorMapping = m_ZoneLoc.AnchorMappings.Item(lIndex)
                If anchorMapping.ZoneId = zone.Id Then
                    m_ZoneLoc.AnchorMappings.Remove(lIndex)
                End If
            Next

            For lIndex As Integer = 0 To TreeGridAnchorMapping.ListCount - 1
                anchorMapping = New CscAdvZoneLocAnchorMapping
                strAnchorZoneName = TreeGridAnchorMapping.CellText(lIndex, 0)
                ' Rows whose name no longer exists in AnchorZones produce no mapping.
                If m_ZoneLoc.AnchorZones.ItemExistsByName(strAnchorZoneName) Then
                    anchorMapping.ZoneId = zone.Id
                    anchorMapping.AnchorZoneId = m_ZoneLoc.AnchorZones.ItemByName(strAnchorZoneName).Id
                    ' Combo index k becomes k - 1. Index 0 ("All") gives -1, index 1 ("None")
                    ' gives 0, and index 2, labelled "1", gives 1.
                    zone.ValidAnchorCount = cbValidAnchor.SelectedIndex - 1
                    m_ZoneLoc.AnchorMappings.Append(anchorMapping)
                End If

            Next
        Next
    End Sub

#End Region

#Region "TreeGrid Init"

    ''' <summary>
    ''' Outcome of comparing the anchor sets of all selected zones.
    ''' </summary>
    Private Enum EAnchorOccurance
        AnchorsIdentical
        AnchorsDifferent
        NoAnchors
    End Enum

    ''' <summary>
    ''' Collects the anchor zone IDs mapped to one zone.
    ''' </summary>
    Private Class ZoneAnchorMapping
        Public ZoneID As Integer
        Public AnchorIDs As List(Of Integer)
        Public Sub New(ByVal ZoneID As Integer)
            Me.ZoneID = ZoneID
            Me.AnchorIDs = New List(Of Integer)
        End Sub
    End Class

    ''' <summary>
    ''' Gathers the anchor IDs mapped to each selected zone, ignoring mappings of other zones. It
    ''' returns NoAnchors when none of the selected zones has a mapping. Otherwise it sorts each
    ''' list and compares neighbours, which is enough because equality is transitive. For example,
    ''' {5,2} and {2,5} both sort to {2,5}, giving Identical, while {2,5} and {2} differ in count. A
    ''' zone with no mappings next to one with mappings also counts as different. vIdenticalAnchors
    ''' is assigned only in the Identical case.
    ''' </summary>
    Private Function GetAnchorsAreIdentical(ByRef vIdenticalAnchors As List(Of Integer)) As EAnchorOccurance
        Dim vZoneAnchorMapping As List(Of ZoneAnchorMapping)
        vZoneAnchorMapping = New List(Of ZoneAnchorMapping)

        For iZone As Integer = 0 To m_vListOfZones.Count - 1
            vZoneAnchorMapping.Add(New ZoneAnchorMapping(m_vListOfZones(iZone).Id))
        Next

        Dim bHasMappedAnchors As Boolean
        bHasMappedAnchors = False

        For iMapping As Integer = 0 To m_ZoneLoc.AnchorMappings.Count - 1
            Dim MapAnchors As ZoneAnchorMapping
            MapAnchors = GetZoneAnchorMapping(m_ZoneLoc.AnchorMappings.Item(iMapping).ZoneId, vZoneAnchorMapping)

            If Not MapAnchors Is Nothing Then
                MapAnchors.AnchorIDs.Add(m_ZoneLoc.AnchorMappings.Item(iMapping).AnchorZoneId)
                bHasMappedAnchors = True
            End If
        Next

        If Not bHasMappedAnchors Then
            Return EAnchorOccurance.NoAnchors
        End If

        For iZone As Integer = 0 To vZoneAnchorMapping.Count - 1
            ' Sorting makes the comparison independent of the order in which the mappings were
            ' stored.
            vZoneAnchorMapping(iZone).AnchorIDs.Sort()
        Next

        Dim iAnchor As Integer
        ' With a single selected zone this loop does not run, so any mapped set for that zone is
        ' reported as Identical.
        For iZone As Integer = 0 To vZoneAnchorMapping.Count - 2
            If vZoneAnchorMapping(iZone).AnchorIDs.Count <> vZoneAnchorMapping(iZone + 1).AnchorIDs.Count Then
                Return EAnchorOccurance.AnchorsDifferent
            End If

            For iAnchor = 0 To vZoneAnchorMapping(iZone).AnchorIDs.Count - 1
                If vZoneAnchorMapping(iZone).AnchorIDs(iAnchor) <> vZoneAnchorMapping(iZone + 1).AnchorIDs(iAnchor) Then
                    Return EAnchorOccurance.AnchorsDifferent
                End If
            Next

        Next

        vIdenticalAnchors = vZoneAnchorMapping(0).AnchorIDs
        Return EAnchorOccurance.AnchorsIdentical
    End Function

    ''' <summary>
    ''' Linear search returning the first entry with that zone ID, or Nothing when the ID belongs to
    ''' a zone outside the selection.
    ''' </summary>
    Private Function GetZoneAnchorMapping(ByVal ZoneId As Integer, ByVal vZoneAnchorMapping As List(Of ZoneAnchorMapping)) As ZoneAnchorMapping

        For iAnchor As Integer = 0 To vZoneAnchorMapping.Count - 1
            If vZoneAnchorMapping(iAnchor).ZoneID = ZoneId Then
                Return vZoneAnchorMapping(iAnchor)
            End If
        Next

        Return Nothing
    End Function

    ' fill name of anchor and type of anchor into treegrid
    Private Function DetectTypeOfAnchor(ByRef AnchorZone As CscAdvZoneLocAnchorZone) As String
        ' Detect Anchor Type and assign it to anchor name length and % of black...
        Dim strAnchorType As String = ""

        ' Turns the anchor type into its localized label; any type not listed here leaves the
        ' empty string.
        Select Case AnchorZone.AnchorType
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_NONE
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeNone
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_CORNER_LOWER_LEFT
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeCornerLowerLeft
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_CORNER_LOWER_RIGHT
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeCornerLowerRight
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_CORNER_UPPER_LEFT
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeCornerUpperLeft
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_CORNER_UPPER_RIGHT
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeCornerUpperRight
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_CROSS
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeCross
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_HORIZONTAL_LINE
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeHorizontalLine
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_TLEFT
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeTLeft
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_TLOWER
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeTLower
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_TRIGHT
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeTRight
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_TUPPER
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeTUpper
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_VERTICAL_LINE
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeVerticalLine
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_BOX
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeBox
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_BLOB
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeBlob
            Case CscAdvZoneLocAnchorType.ADVZLOC_AT_TEXT
                strAnchorType = My.Resources.ctlAnchorMapping_lng.AnchorTypeText
        End Select

        Return strAnchorType
    End Function

    ' Fill Workspace with available Achors
    Private Sub InitAvailableAnchors()
        ' In the Identical case, each anchor zone goes to the mapping grid if its ID is in the
        ' shared set, and to the available grid otherwise. In every other case all anchor zones
        ' are listed as available and the mapping grid stays empty, so the next Save replaces each
        ' zone's mappings with whatever the user builds.
        Dim vIdenticalAnchors As List(Of Integer)

        vIdenticalAnchors = New List(Of Integer)

        ' Removes any error icon from an earlier fill before the comparison is made again.
        ErrorProvider.Clear()

        Dim agreement As EAnchorOccurance

        agreement = GetAnchorsAreIdentical(vIdenticalAnchors)

        Select Case agreement
            Case EAnchorOccurance.AnchorsIdentical

                For iAlreadyMapped As Integer = 0 To m_ZoneLoc.AnchorZones.Count - 1
                    Dim AnchorZoneElement As CscAdvZoneLocAnchorZone

                    AnchorZoneElement = m_ZoneLoc.AnchorZones.Item(iAlreadyMapped)
                    Dim strAnchorType As String = DetectTypeOfAnchor(AnchorZoneElement)

                    If vIdenticalAnchors.Contains(m_ZoneLoc.AnchorZones.Item(iAlreadyMapped).Id) Then
                        Dim newItemIndex As Integer = TreeGridAnchorMapping.AddItem(AnchorZoneElement.Name)
                        TreeGridAnchorMapping.CellText(newItemIndex, 1) = strAnchorType
                    Else
                        Dim newItemIndex As Integer = TreeGridAnchorZones.AddItem(AnchorZoneElement.Name)
                        TreeGridAnchorZones.CellText(newItemIndex, 1) = strAnchorType
                    End If

                Next

            Case EAnchorOccurance.NoAnchors, EAnchorOccurance.AnchorsDifferent
                ' The error icon is shown only for a multi-zone selection whose sets differ;
                ' NoAnchors shows no error.
                If ((m_vListOfZones.Count > 1) And (agreement = EAnchorOccurance.AnchorsDifferent)) Then
                    ErrorProvider.SetIconAlignment(Me.grbAnchorDefinition, ErrorIconAlignment.BottomRight)
                    ErrorProvider.SetError(Me.grbAnchorDefinition, My.Resources.ctlAnchorMapping_lng.DifferentAnchorsInMultiSelect)
                End If
                For iAlreadyMapped As Integer = 0 To m_ZoneLoc.AnchorZones.Count - 1
                    Dim AnchorZoneElement As CscAdvZoneLocAnchorZone

                    AnchorZoneElement = m_ZoneLoc.AnchorZones.Item(iAlreadyMapped)
                    Dim strAnchorType As String = DetectTypeOfAnchor(AnchorZoneElement)

                    Dim newItemIndex As Integer = TreeGridAnchorZones.AddItem(AnchorZoneElement.Name)
                    TreeGridAnchorZones.CellText(newItemIndex, 1) = strAnchorType

                Next

        End Select

    End Sub


#End Region

    ''' <summary>
    ''' Replaces the locator only; the grids, the zone list and the combo are not refreshed.
    ''' </summary>
    Public WriteOnly Property ZoneLoc() As CscAdvZoneLocator
        Set(ByVal value As CscAdvZoneLocator)
            m_ZoneLoc = value
        End Set
    End Property

#Region "Anchor Mapping Commands"

    ''' <summary>
    ''' Moves one row from the mapping grid back to the available grid, keeping its name and type
    ''' text. A negative index skips the move, but the combo is still rebuilt, the first row is
    ''' still selected and Modified is still raised.
    ''' </summary>
    Private Sub DeleteAnchorMapping(ByVal AnchorItem As Integer)
        If AnchorItem >= 0 Then
            Dim strAnchorName As String = TreeGridAnchorMapping.CellText(AnchorItem, 0)
            Dim strAnchorType As String = TreeGridAnchorMapping.CellText(AnchorItem, 1)
            Dim newItemIndex As Integer = TreeGridAnchorZones.AddItem(strAnchorName)
            TreeGridAnchorZones.CellText(newItemIndex, 1) = strAnchorType
            TreeGridAnchorMapping.RemoveItem(AnchorItem)

        End If

        ' Rebuilt because the number of combo entries depends on how many rows are mapped.
        InitValidAnchorComboBox()

        ' Selects the first remaining mapping row so that CheckButtons reads the new selection.
        TreeGridAnchorMapping.Selected(0) = True

        CheckButtons()
        m_Modified = True

        RaiseEvent Modified()

    End Sub

    ''' <summary>
    ''' Mirror of DeleteAnchorMapping: it moves a row from the available grid into the mapping grid
    ''' and clears the different-anchors error icon.
    ''' </summary>
    Private Sub AddAnchorMapping(ByVal AnchorItem As Integer)

        If AnchorItem >= 0 Then
            Dim strAnchorName As String = TreeGridAnchorZones.CellText(AnchorItem, 0)
            Dim strAnchorType As String = TreeGridAnchorZones.CellText(AnchorItem, 1)
            Dim newItemIndex As Integer = TreeGridAnchorMapping.AddItem(strAnchorName)
            TreeGridAnchorMapping.CellText(newItemIndex, 1) = strAnchorType
            TreeGridAnchorZones.RemoveItem(AnchorItem)

            ErrorProvider.Clear()
        End If


        InitValidAnchorComboBox()

        ' Selects the first remaining available row before the button states are recalculated.
        TreeGridAnchorZones.Selected(0) = True

        CheckButtons()
        m_Modified = True

        RaiseEvent Modified()

    End Sub

#End Region

    'Init Anchor Zones TreeGrid
    Private Sub TreeGridAZInit()

        ' The name column gets its optimal width plus 80. HorizontalExtent is the sum of both
        ' widths, so widths of 120 and 60 give an extent of 180.
        TreeGridAnchorZones.Clear()
        TreeGridAnchorZones.Columns = 2
        TreeGridAnchorZones.ColumnText(0) = My.Resources.ctlAnchorMapping_lng.HeaderName
        TreeGridAnchorZones.ColumnText(1) = My.Resources.ctlAnchorMapping_lng.HeaderType
        TreeGridAnchorZones.ColumnWidth(0) = TreeGridAnchorZones.CalcOptimalColumnWidth(0) + 80
        TreeGridAnchorZones.ColumnWidth(1) = TreeGridAnchorZones.CalcOptimalColumnWidth(1)
        TreeGridAnchorZones.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.MPSTG_ROWHDR_VISIBLE_EMPTY
        TreeGridAnchorZones.NoFocusStyle = Galtarix.Memphis.TreeGrid.NoFocusStyleConstants.MPSTG_NOFOCUS_RECT
        TreeGridAnchorZones.OpenEnded = True

        Dim lHorzExtent As Integer = 0
        For lColumnNr As Integer = 0 To TreeGridAnchorZones.Columns - 1
            lHorzExtent = lHorzExtent + TreeGridAnchorZones.ColumnWidth(lColumnNr)
        Next
        TreeGridAnchorZones.HorizontalExtent = lHorzExtent
    End Sub

    'Init Anchor Mapping TreeGrid
    Private Sub TreeGridMapInit()

        ' Same layout as the available grid, but with a mapping caption on the name column.
        TreeGridAnchorMapping.Clear()
        TreeGridAnchorMapping.Columns = 2
        TreeGridAnchorMapping.ColumnText(0) = My.Resources.ctlAnchorMapping_lng.MappingName
        TreeGridAnchorMapping.ColumnText(1) = My.Resources.ctlAnchorMapping_lng.HeaderType
        TreeGridAnchorMapping.ColumnWidth(0) = TreeGridAnchorMapping.CalcOptimalColumnWidth(0) + 80
        TreeGridAnchorMapping.ColumnWidth(1) = TreeGridAnchorMapping.CalcOptimalColumnWidth(1)
        TreeGridAnchorMapping.RowHeaderAppearance = Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants.MPSTG_ROWHDR_VISIBLE_EMPTY
        TreeGridAnchorMapping.NoFocusStyle = Galtarix.Memphis.TreeGrid.NoFocusStyleConstants.MPSTG_NOFOCUS_RECT
        TreeGridAnchorMapping.OpenEnded = True
        Dim lHorzExtent As Integer = 0
        For lColumnNr As Integer = 0 To TreeGridAnchorMapping.Columns - 1
            lHorzExtent = lHorzExtent + TreeGridAnchorMapping.ColumnWidth(lColumnNr)
        Next
        TreeGridAnchorMapping.HorizontalExtent = lHorzExtent

        ' Runs after TreeGridAZInit within InitialUpdate, so the button states reflect both
        ' emptied grids.
        CheckButtons()
    End Sub

#Region "Mapping Buttons"

    ' Button "Add Anchor Mapping"
    Private Sub btnAdd_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Acts only when there is a current row (ListIndex is not -1) and that row is also
        ' selected. AddAnchorMapping sets m_Modified, so Save then runs.
        If (TreeGridAnchorZones.ListIndex <> -1 AndAlso TreeGridAnchorZones.Selected(TreeGridAnchorZones.ListIndex)) Then
            AddAnchorMapping(TreeGridAnchorZones.ListIndex)
            If m_Modified Then Save()
        End If

    End Sub

    ' Button "Remove Anchor Mapping"
    Private Sub btnRemove_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Same guard as Add, applied to the mapping grid; DeleteAnchorMapping sets m_Modified
        ' before Save.
        If (TreeGridAnchorMapping.ListIndex <> -1 AndAlso TreeGridAnchorMapping.Selected(TreeGridAnchorMapping.ListIndex)) Then
            DeleteAnchorMapping(TreeGridAnchorMapping.ListIndex)
            If m_Modified Then Save()
        End If
    End Sub

#End Region

#Region "Delete and Add Anchors - by dbl.Click"

    'Delete and Add Anchor Mapping by dbl.Click
    Private Sub TreeGridAnchorZones_ItemDblClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles TreeGridAnchorZones.ItemDblClick
        ' Double-clicking an available row does the same as the Add button.
        If (TreeGridAnchorZones.ListIndex <> -1 AndAlso TreeGridAnchorZones.Selected(TreeGridAnchorZones.ListIndex)) Then
            AddAnchorMapping(TreeGridAnchorZones.ListIndex)
            If m_Modified Then Save()
        End If

    End Sub

    'Delete and Add Anchor Mapping by dbl.Click
    Private Sub TreeGridAnchorMapping_ItemDblClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles TreeGridAnchorMapping.ItemDblClick
        ' Double-clicking a mapped row does the same as the Remove button.
        If (TreeGridAnchorMapping.ListIndex <> -1 AndAlso TreeGridAnchorMapping.Selected(TreeGridAnchorMapping.ListIndex)) Then
            DeleteAnchorMapping(TreeGridAnchorMapping.ListIndex)
            If m_Modified Then Save()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Outside Init, it writes the chosen count to every selected zone using the same
    ''' index-minus-one rule as Save, but without calling Save.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbValidAnchor.SelectedIndexChanged
        If Not m_bInit Then
            For Each zone As CscAdvZoneLocZone In Me.m_vListOfZones
                zone.ValidAnchorCount = cbValidAnchor.SelectedIndex - 1
            Next

            m_Modified = True
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' With n mapped rows the entries are "All", then "None" if n &gt; 0, then "1" to "n-1". For
    ''' example, 3 rows give All, None, 1, 2, and requiring all 3 is covered by "All". With no rows
    ''' only "All" is offered.
    ''' </summary>
    Private Sub InitValidAnchorComboBox()
        Dim iMappedAnchorCount As Integer
        iMappedAnchorCount = TreeGridAnchorMapping.ListCount

        cbValidAnchor.Items.Clear()
        cbValidAnchor.Items.Add(My.Resources.ctlAnchorMapping_lng.All)
        If (iMappedAnchorCount > 0) Then cbValidAnchor.Items.Add(My.Resources.ctlAnchorMapping_lng.None)

        For i As Integer = 1 To iMappedAnchorCount - 1
            cbValidAnchor.Items.Add(CStr(i))
        Next
        ' Without a reference zone the combo is filled but nothing is preselected.
        If (m_CurrentZone Is Nothing) Then Exit Sub

        ' Make sure the selected index is not higher than the amount of items in the combo
        If (cbValidAnchor.Items.Count > m_CurrentZone.ValidAnchorCount + 1) Then
            cbValidAnchor.SelectedIndex = m_CurrentZone.ValidAnchorCount + 1
        Else
            ' Reset the count to "All", this might happen if we reduce the amount of found anchors 
            ' by unmapping an anchor.
            cbValidAnchor.SelectedIndex = 0
            m_CurrentZone.ValidAnchorCount = -1
        End If
    End Sub

#Region "Mapping Buttons enabling"
    ''' <summary>
    ''' Add is enabled only when the available grid has rows and a selection, and Remove only when
    ''' the mapping grid has a selection.
    ''' </summary>
    Private Sub CheckButtons()
        btnAdd.Enabled = ((TreeGridAnchorZones.SelCount > 0) And (TreeGridAnchorZones.ListCount > 0))
        btnRemove.Enabled = ((TreeGridAnchorMapping.SelCount > 0) And (TreeGridAnchorMapping.SelCount > 0))
    End Sub

    ''' <summary>
    ''' Keeps the button states in step with the mapping grid's selection.
    ''' </summary>
    Private Sub TreeGridAnchorMapping_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeGridAnchorMapping.SelectionChanged
        CheckButtons()
    End Sub

    ''' <summary>
    ''' Keeps the button states in step with the available grid's selection.
    ''' </summary>
    Private Sub TreeGridAnchorZones_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeGridAnchorZones.SelectionChanged
        CheckButtons()
    End Sub

#End Region

End Class
