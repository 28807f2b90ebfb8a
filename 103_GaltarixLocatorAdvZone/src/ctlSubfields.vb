' Edits a locator's subfields in one grid and assigns a subfield to each zone in a second grid,
' working directly on the zone, subfield and mapping collections taken from the locator given
' through ZoneLoc. ZoneLoc must be set before InitialUpdate, which defines the grid columns and
' then calls UpdateControls to fill both grids, flag unmapped subfields and set the button states.
' Grid edits, combo choices and drag-drop write back into the subfield and mapping objects and
' raise Modified. Mappings whose zone or subfield no longer exists are pruned when the tab is left
' and before each rebuild of the mapping grid.
Imports Galtarix.Shared.modMain
Imports Galtarix.Cascade.AdvZoneLoc
Imports Galtarix.Memphis.TreeGrid

Partial Public Class ctlSubfields
    Implements Galtarix.Locator.AdvZone.ILocZoneControl
#Region "constants"
    ''' <summary>
    ''' Column positions in TreeGridSF, shared by the init, fill and edit handlers.
    ''' </summary>
    Private Const COL_NAME As Integer = 0
    Private Const COL_RESULT As Integer = 1
    Private Const COL_DELIMITER As Integer = 2
    ''' <summary>
    ''' Data format id the mapping grid's drag handlers look for; data in this format is cast to a
    ''' subfield object.
    ''' </summary>
    Private Const SubfieldFormat As Integer = 100
    ''' <summary>
    ''' Separator for the item lists passed to StartCombo; each item is written with a trailing
    ''' separator.
    ''' </summary>
    Private Const ComboDelimiter As String = "|"
#End Region

#Region "declarations"
    ''' <summary>
    ''' Maps combo item text to a subfield id. GetSubfieldComboString fills it and
    ''' TreeGridMap_AfterEdit reads it, with the None entry mapped to -1.
    ''' </summary>
    Private m_HashCombo As New Hashtable
    ''' <summary>
    ''' Set together with the three collection fields by the ZoneLoc setter; every other member uses
    ''' them without a null check, except ReorganizeMappings.
    ''' </summary>
    Private m_ZoneLoc As CscAdvZoneLocator
    Private m_Zones As CscAdvZoneLocZones
    Private m_Subfields As CscAdvZoneLocSubfields
    Private m_Mappings As CscAdvZoneLocMappings

    ''' <summary>
    ''' True while a grid is rebuilt or an accepted edit is written back, and DeleteSubfield does
    ''' nothing while it is set. It starts True and is cleared only after InitializeComponent.
    ''' </summary>
    Private m_bEditing As Boolean = True
    'bereits editiert ?
    Private m_AppWidthOld As Integer = 0
    'letzte Breite merken
#End Region

#Region "Initialization and termination"

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_bEditing = False

        ' BackColor can only be set to Transparent when SupportsTransparentBackColor is enabled,
        ' so this must come before the next line.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)

        BackColor = System.Drawing.Color.Transparent
        ' The error icon shows at the bottom right of the subfield panel, where CheckMappings puts
        ' its text.
        epSubfields.SetIconAlignment(TreeGridSF_Panel, ErrorIconAlignment.BottomRight)
    End Sub

#End Region

#Region "event handling"
    ' Event für ctlSubfields
    Public Event Modified() Implements ILocZoneControl.Modified
    ''' <summary>
    ''' Raised with the old and new name after a rename is accepted, before the mapping grid is
    ''' redrawn.
    ''' </summary>
    Public Event SubfieldChanged(ByVal OldName As String, ByVal NewName As String)


#End Region

#Region "public functions"

    ''' <summary>
    ''' The columns must be defined before UpdateControls adds rows.
    ''' </summary>
    Public Sub InitialUpdate() Implements ILocZoneControl.InitialUpdate
        'Initialisieren des Treegrids
        TreeGridSFInit()
        TreeGridMapInit()
        UpdateControls()

    End Sub

    ''' <summary>
    ''' Order matters: the mapping grid rebuild prunes stale mappings first, so CheckMappings then
    ''' sees only valid ones. Generate is enabled only while some zone has no mapping.
    ''' </summary>
    Public Sub UpdateControls() Implements ILocZoneControl.UpdateControls
        TreeGridSubFieldsUpdateAll()
        TreeGridMapUpdateAll()
        'Übereinstimmung der Subfeldnamen zwischen Mapping und Subfield-Tabelle überprüfen
        CheckMappings()

        Dim SubfieldsExist As Boolean = (m_Subfields.Count > 0)

        btnInsert.Enabled = True
        btnDelete.Enabled = SubfieldsExist
        btnRename.Enabled = SubfieldsExist
        btnGenerate.Enabled = CheckGenerateNeeded()
    End Sub

    'Wird aufgerufen, wenn Tab aktiviert oder deaktiviert wird
    Public Sub Activate(ByVal Activate As Boolean) Implements ILocZoneControl.Activate
        If Activate Then
            UpdateControls()
        Else
            'Wenn Subfield-Tab verlassen wird -> Mappings neu organisieren.
            ReorganizeMappings()
        End If
    End Sub

    'Wird aufgerufen wenn Zonen gespeichert werden
    Public Sub Save() Implements ILocZoneControl.Save
    End Sub

    Public WriteOnly Property ZoneLoc() As CscAdvZoneLocator
        Set(ByVal value As CscAdvZoneLocator)
            m_ZoneLoc = value
            m_Zones = m_ZoneLoc.Zones
            m_Subfields = m_ZoneLoc.Subfields
            m_Mappings = m_ZoneLoc.Mappings
        End Set
    End Property

#End Region

#Region "helper functions"
    ''' <summary>
    ''' Keeps a mapping only when both its zone id and its subfield id still exist. The loop runs
    ''' backwards, so removing entry Index never shifts the entries still to be visited.
    ''' </summary>
    Private Sub ReorganizeMappings()
        Dim myMapping As CscAdvZoneLocMapping
        'Überprüfen ob Zone/Subfield existieren    
        If (Not m_Mappings Is Nothing) Then
            If (m_Mappings.Count > 0) Then
                For Index As Integer = m_Mappings.Count - 1 To 0 Step -1
                    myMapping = m_Mappings(Index)
                    If Not m_Zones.ItemExistsById(myMapping.ZoneId) _
                    Or Not m_Subfields.ItemExistsById(myMapping.SubfieldId) Then
                        'Mapping entfernen
                        m_Mappings.Remove(Index)
                    End If
                Next Index
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index is a subfield grid row, and the subfield is read from the row's data tag. After the
    ''' rebuild, the same row or the new last row is selected: deleting row 4 of 5 leaves rows 0 to
    ''' 3, so Min(4, 3) = 3 is selected.
    ''' </summary>
    Private Sub DeleteSubfield(ByVal Index As Integer)
        If Not (m_bEditing) AndAlso Index >= 0 Then

            Dim cLocSubfield As CscAdvZoneLocSubfield
            '     Subfield holen
            cLocSubfield = CType(TreeGridSF.get_ItemDataTag(Index), CscAdvZoneLocSubfield)

            If Not cLocSubfield Is Nothing Then
                'Subfield löschen
                m_Subfields.RemoveById(cLocSubfield.Id)
                UpdateControls()
                'Neuen ListIndex ein- und auswählen
                If (TreeGridSF.ListCount > 0) Then
                    TreeGridSF.ListIndex = Math.Min(Index, TreeGridSF.ListCount - 1)
                    TreeGridSF.set_Selected(Math.Min(Index, TreeGridSF.ListCount - 1), True)
                End If

                RaiseEvent Modified()
            End If
        End If
    End Sub
    Private Sub AddSubfield()

        ' The new subfield gets the next free id and a unique name from an empty base. Append puts
        ' it last, so after the rebuild it is row Count - 1.
        Dim cSubfield As CscAdvZoneLocSubfield = New CscAdvZoneLocSubfieldClass()
        Dim LineIndex As Integer

        'Neue Zone initialisieren und anhängen
        cSubfield.Id = m_Subfields.GetNextId()
        cSubfield.Name = UniqueNameCreator.GetUniqueSubfieldName(m_ZoneLoc, "")

        m_Subfields.Append(cSubfield)
        UpdateControls()

        'in Liste einfügen und Zone auswählen (default)
        LineIndex = m_Subfields.Count - 1
        TreeGridSF.ListIndex = LineIndex
        TreeGridSF.set_Selected(LineIndex, True)

        RaiseEvent Modified()
    End Sub
    ''' <summary>
    ''' Sets the error text on the subfield panel to list every subfield that no mapping refers to.
    ''' For unmapped subfields A and B the text grows to " A, B,", loses its last comma and gets the
    ''' resource prefix. An empty text clears the error icon.
    ''' </summary>
    Private Sub CheckMappings()
        '   Errorprovider: Überprüfung der Synchronität SF-Tabelle - Mappings - Zonen
        Dim strError As String = ""
        Dim indexMapping As Integer
        Dim indexSubfield As Integer
        ' Holds the subfield id of each mapping at the mapping's position, so the subfield loop
        ' can test membership with Contains.
        Dim subfieldCurrIds(m_Mappings.Count) As Integer

        For indexMapping = 0 To m_Mappings.Count - 1
            Dim cMapping As CscAdvZoneLocMapping = m_Mappings(indexMapping)
            subfieldCurrIds(indexMapping) = cMapping.SubfieldId
        Next

        For indexSubfield = 0 To m_Subfields.Count - 1
            Dim cSubfield As CscAdvZoneLocSubfield = m_Subfields(indexSubfield)
            'Überprüfung ob Subfield in Mapping vorhanden
            If Not subfieldCurrIds.Contains(cSubfield.Id) Then
                strError &= " " & cSubfield.Name & ","
            End If
        Next
        If Not String.IsNullOrEmpty(strError) Then
            If strError.EndsWith(",") Then
                'Ende-Komma entfernen
                strError = strError.Substring(0, strError.Length - 1)
            End If
            strError = My.Resources.ctlSubfields_lng.CheckMappings & strError
        End If
        epSubfields.SetError(TreeGridSF_Panel, strError)
    End Sub

    ''' <summary>
    ''' Returns True as soon as one zone has no mapping, and False when there are no zones.
    ''' </summary>
    Private Function CheckGenerateNeeded() As Boolean
        Dim cZone As CscAdvZoneLocZone
        Dim indexZone As Integer

        For indexZone = 0 To m_Zones.Count - 1
            cZone = m_Zones(indexZone)
            If Not m_Mappings.ItemExistsByZoneId(cZone.Id) Then
                Return True
            End If
        Next

        Return False
    End Function

#End Region

#Region "subfields: TreeGridSF"

    ''' <summary>
    ''' Each column is as wide as its optimal width plus padding. HorizontalExtent is set to the sum
    ''' of the three widths.
    ''' </summary>
    Private Sub TreeGridSFInit()

        With TreeGridSF
            .Clear()
            'Spalten definieren:
            .Columns = 3
            'Column 0 = Subfieldname
            .set_ColumnText(COL_NAME, My.Resources.ctlSubfields_lng.Name)
            'Column 1 = Ergebnis 
            .set_ColumnText(COL_RESULT, My.Resources.ctlSubfields_lng.Result)
            'Column 2 = Trennzeichen
            .set_ColumnText(COL_DELIMITER, My.Resources.ctlSubfields_lng.Delimiter)
            .set_ColumnWidth(COL_NAME, .CalcOptimalColumnWidth(COL_NAME) + 25.0!)
            .set_ColumnWidth(COL_RESULT, .CalcOptimalColumnWidth(COL_RESULT) + 10.0!)
            .set_ColumnWidth(COL_DELIMITER, .CalcOptimalColumnWidth(COL_DELIMITER) + 10.0!)
            .RowHeaderAppearance = RowHeaderAppearanceConstants.mpsTGHeaderAppearanceNone
            .NoFocusStyle = NoFocusStyleConstants.mpsTGNoFocusRowStyle
            .OpenEnded = True
            Dim i As Integer
            Dim HorExt As Integer = 0
            For i = 0 To .Columns - 1
                HorExt += .get_ColumnWidth(i)
            Next
            .HorizontalExtent = HorExt
        End With
    End Sub

    ''' <summary>
    ''' Row Index is used for the cell writes because rows are added in collection order to a
    ''' cleared grid, so row and subfield index match. A new row stores the subfield object as its
    ''' data tag, which DeleteSubfield and ItemClickAgain read back.
    ''' </summary>
    Private Sub TreeGridSFUpdate(ByVal Index As Integer, ByVal IsNew As Boolean)
        Dim cSubfield As CscAdvZoneLocSubfield

        'Setzen der Zellen- bzw. Zeileninhalte
        cSubfield = m_Subfields(Index)

        Dim LineIndex As Integer

        If IsNew Then
            'Neues Item einfügen
            LineIndex = TreeGridSF.AddItem(cSubfield.Name)
            TreeGridSF.set_ItemDataTag(LineIndex, cSubfield)
        Else
            TreeGridSF.set_CellText(Index, COL_NAME, cSubfield.Name)
        End If

        Dim strTemp As String
        If (cSubfield.ResultType = CscAdvZoneLocSubfieldResultType.cscResultTypeAll) Then
            strTemp = My.Resources.ctlSubfields_lng.All
        Else
            strTemp = My.Resources.ctlSubfields_lng.Best
        End If
        TreeGridSF.set_CellText(Index, COL_RESULT, strTemp)

        ' The delimiter cell shows the stored delimiter only for result type All. For Best it is
        ' left blank.
        If (cSubfield.ResultType = CscAdvZoneLocSubfieldResultType.cscResultTypeAll) Then
            strTemp = cSubfield.Delimiter
        Else
            strTemp = String.Empty
        End If
        TreeGridSF.set_CellText(Index, COL_DELIMITER, strTemp)

    End Sub

    ''' <summary>
    ''' Entry point for zone changes made elsewhere; it rebuilds both grids and refreshes the
    ''' Generate button.
    ''' </summary>
    Public Sub UpdateZones()
        'state button might have changed
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Clear resets the selection, so it is saved first and restored afterwards. With no prior
    ''' selection, the first row is selected. A prior row beyond the new count selects the last row,
    ''' so row 4 with 3 rows left selects row 2. Otherwise the same row is selected again.
    ''' </summary>
    Private Sub TreeGridSubFieldsUpdateAll()
        Dim i As Integer
        Dim CurListIndex As Integer

        m_bEditing = True

        'Momentanen Index merken, wird sonst beim TG.Clear zurückgesetzt 
        CurListIndex = TreeGridSF.ListIndex
        TreeGridSF.Clear()

        For i = 0 To m_Subfields.Count - 1
            TreeGridSFUpdate(i, True)
        Next

        If TreeGridSF.ListCount > 0 Then
            If CurListIndex = -1 Then
                'Wenn vorher keine Zeile markiert war (ListIndex =  -1), bleibt die TreeGrid-Markierung nach einem UpdateAll trotzdem markiert -> Deshalb löschen.
                TreeGridSF.ListIndex = 0
                TreeGridSF.set_Selected(0, True)
            ElseIf CurListIndex >= TreeGridSF.ListCount Then
                'oder vor dem Clear war der letzte Subfieldeintrag markiert, dann den Letzten markieren
                TreeGridSF.ListIndex = TreeGridSF.ListCount - 1
                TreeGridSF.set_Selected(TreeGridSF.ListCount - 1, True)
            Else
                'Bisherigen Zustand wiederherstellen
                TreeGridSF.ListIndex = CurListIndex
                TreeGridSF.set_Selected(CurListIndex, True)
            End If
        End If

        m_bEditing = False
    End Sub

    Private Sub TreeGridSF_KeyDownEvent(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyDownEvent) Handles TreeGridSF.KeyDownEvent
        ' F2 starts editing the name of the current row.
        If e.keyCode = Keys.F2 AndAlso TreeGridSF.ListIndex > -1 Then
            TreeGridSF.StartEdit(TreeGridSF.ListIndex, COL_NAME)
        End If
    End Sub

    ''' <summary>
    ''' A second click on a cell edits it by column: the name as text, the result as a Best|All
    ''' combo, and the delimiter only when the row's subfield has result type All.
    ''' </summary>
    Private Sub TreeGridSF_ItemClickAgain(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles TreeGridSF.ItemClickAgain
        Select Case (e.colNum)
            Case COL_NAME
                TreeGridSF.StartEdit(e.index, e.colNum)
            Case COL_RESULT
                Dim strItems As String
                strItems = My.Resources.ctlSubfields_lng.Best & ComboDelimiter & My.Resources.ctlSubfields_lng.All
                TreeGridSF.StartCombo(e.index, e.colNum, strItems, ComboDelimiter)
            Case COL_DELIMITER
                If CType(TreeGridSF.get_ItemDataTag(e.index), CscAdvZoneLocSubfield).ResultType = CscAdvZoneLocSubfieldResultType.cscResultTypeAll Then
                    TreeGridSF.StartEdit(e.index, e.colNum)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The accepted value is written to m_Subfields(e.index), which relies on row and collection
    ''' index matching. The name was already checked in TreeGridSF_AfterEdit. An unchanged name or
    ''' delimiter returns at once.
    ''' </summary>
    Private Sub TreeGridSF_PostEdit(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_PostEditEvent) Handles TreeGridSF.PostEdit
        If e.accepted Then
            ' e.index        = current list index
            Dim CurSubfield As ICscAdvZoneLocSubfield = m_Subfields(e.index)
            ' PostEdit event has to be handled independently of m_bEditing since there may be consecutive edit fields of the same subfield
            ' Example: locally unique? - subfield combination
            m_bEditing = True
            Select Case (e.colNum)
                Case COL_NAME
                    'Wert prüfen, evtl. übernehmen oder zurücksetzen
                    If TreeGridSF.get_CellText(e.index, COL_NAME) = CurSubfield.Name Then
                        m_bEditing = False
                        Return
                    Else
                        Try
                            ' Inhalt in Subfield übertragen
                            Dim OldName As String = CurSubfield.Name
                            CurSubfield.Name = TreeGridSF.get_CellText(e.index, COL_NAME)
                            RaiseEvent SubfieldChanged(OldName, CurSubfield.Name)
                            ' The mapping grid shows subfield names, so it is rebuilt after a
                            ' rename.
                            TreeGridMapUpdateAll()
                            RaiseEvent Modified()
                        Catch
                        End Try
                    End If
                Case COL_RESULT
                    Dim strTemp As String = TreeGridSF.get_CellText(e.index, COL_RESULT)
                    ' Any text other than All selects Best and blanks the delimiter cell. All
                    ' restores the subfield's stored delimiter into that cell.
                    If Not (strTemp = My.Resources.ctlSubfields_lng.All) Then
                        CurSubfield.ResultType = CscAdvZoneLocSubfieldResultType.cscResultTypeBest
                        strTemp = String.Empty
                    Else
                        CurSubfield.ResultType = CscAdvZoneLocSubfieldResultType.cscResultTypeAll
                        strTemp = CurSubfield.Delimiter
                    End If
                    TreeGridSF.set_CellText(e.index, COL_DELIMITER, strTemp)
                    RaiseEvent Modified()
                Case COL_DELIMITER

                    'Wert prüfen, evtl. übernehmen oder zurücksetzen
                    If TreeGridSF.get_CellText(e.index, COL_DELIMITER) = CurSubfield.Delimiter Then
                        m_bEditing = False
                        Return
                    Else
                        ' Inhalt in Subfield übertragen
                        CurSubfield.Delimiter = TreeGridSF.get_CellText(e.index, COL_DELIMITER)
                        RaiseEvent Modified()
                    End If
            End Select
            m_bEditing = False
        End If
    End Sub
#End Region

#Region "sync subfields with zones: TreeGridMap"

    ''' <summary>
    ''' Column 0 shows the zone name and column 1 the assigned subfield, which is edited through a
    ''' combo.
    ''' </summary>
    Private Sub TreeGridMapInit()

        With TreeGridMap
            .Clear()
            'Spalten definieren:
            .Columns = 2
            'Column 0 = Zone
            .set_ColumnText(0, My.Resources.ctlSubfields_lng.Zone)
            'Column 1 = Zuordnung (Combo)
            .set_ColumnText(1, My.Resources.ctlSubfields_lng.Subfield)
            .set_ColumnWidth(0, .CalcOptimalColumnWidth(0) + 40.0!)
            .set_ColumnWidth(1, .CalcOptimalColumnWidth(1) + 40.0!)
            .RowHeaderAppearance = RowHeaderAppearanceConstants.mpsTGHeaderAppearanceNone
            .NoFocusStyle = NoFocusStyleConstants.mpsTGNoFocusRowStyle
            .OpenEnded = True

            Dim i As Integer
            Dim HorExt As Integer = 0
            For i = 0 To .Columns - 1
                HorExt += .get_ColumnWidth(i)
            Next
            .HorizontalExtent = HorExt
        End With
    End Sub

    ''' <summary>
    ''' Pruning first means every mapping found for a zone has an existing subfield, so ItemById has
    ''' something to return. Each row's data tag is the zone's mapping, or the zone itself when it
    ''' has none; UpdateMapping relies on that distinction. Selection is restored with the same
    ''' three cases as for the subfield grid.
    ''' </summary>
    Private Sub TreeGridMapUpdateAll()
        Dim cMapping As CscAdvZoneLocMapping
        Dim cSubfield As CscAdvZoneLocSubfield
        Dim cZone As CscAdvZoneLocZone
        Dim ZoneIndex As Integer
        Dim CurListIndex As Integer
        Dim LineIndex As Integer

        ReorganizeMappings()

        m_bEditing = True

        'remember current selection (would be reset by Clear)              
        CurListIndex = TreeGridMap.ListIndex
        TreeGridMap.Clear()

        ' BulkUpdate stays on while all rows are added and the selection is restored, and is
        ' switched off at the end.
        TreeGridMap.BulkUpdate = True

        For ZoneIndex = 0 To m_Zones.Count - 1

            cZone = m_Zones(ZoneIndex)
            LineIndex = TreeGridMap.AddItem(cZone.Name)

            'get mapping of zone
            If (m_Mappings.ItemExistsByZoneId(cZone.Id)) Then
                cMapping = m_Mappings.ItemByZoneId(cZone.Id)
                cSubfield = m_Subfields.ItemById(cMapping.SubfieldId)

                TreeGridMap.set_CellText(LineIndex, 1, cSubfield.Name)
            Else
                cMapping = Nothing

                TreeGridMap.set_CellText(LineIndex, 1, My.Resources.ctlSubfields_lng.None)
            End If

            'Merken des Eintrages / Subfields und dessen Index
            If (cMapping Is Nothing) Then
                'Zone eintragen
                TreeGridMap.set_ItemDataTag(LineIndex, cZone)
            Else
                TreeGridMap.set_ItemDataTag(LineIndex, cMapping)
            End If

        Next

        If TreeGridMap.ListCount > 0 Then
            If CurListIndex = -1 Then
                'Wenn vorher keine Zeile markiert war (ListIndex =  -1), bleibt die TreeGrid-Markierung nach einem UpdateAll trotzdem markiert -> Deshalb löschen.
                TreeGridMap.ListIndex = 0
                TreeGridMap.set_Selected(0, True)
            ElseIf CurListIndex >= TreeGridMap.ListCount Then
                'oder vor dem Clear war der letzte Subfieldeintrag markiert, dann den Letzten markieren
                TreeGridMap.ListIndex = TreeGridMap.ListCount - 1
                TreeGridMap.set_Selected(TreeGridMap.ListCount - 1, True)
            Else
                'Bisherigen Zustand wiederherstellen
                TreeGridMap.ListIndex = CurListIndex
                TreeGridMap.set_Selected(CurListIndex, True)
            End If
        End If

        TreeGridMap.BulkUpdate = False
        m_bEditing = False

    End Sub

    Private Sub TreeGridMap_ItemClick(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles TreeGridMap.ItemClick
        ' The item list is built again on each open, so m_HashCombo matches the current subfield
        ' names when AfterEdit reads it.
        If (e.button = ButtonConstants.mpsTGDownButton) And (e.colNum = 1) Then
            Dim strItems As String = GetSubfieldComboString()
            TreeGridMap.StartCombo(e.index, e.colNum, strItems, ComboDelimiter)
        End If
    End Sub
    Private Sub TreeGridMap_AfterEdit(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles TreeGridMap.AfterEdit
        If (e.colNum = 1) Then

            Dim subfieldId As Integer
            '      neuer Wert ist String (Subfieldname) [oder ""]
            subfieldId = CInt(m_HashCombo(e.newString))
            UpdateMapping(e.index, subfieldId)
            UpdateControls() 'wg. Zoom-Tab
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub TreeGridMap_OLEDragOver(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragOverEvent) Handles TreeGridMap.OLEDragOver
        ' The drop is refused unless the dragged data offers SubfieldFormat, in which case a
        ' nonzero effect is set.
        e.effect = 0
        If e.pData.GetFormat(SubfieldFormat) Then e.effect = 4
    End Sub

    Private Sub TreeGridMap_OLEDragDrop(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragDropEvent) Handles TreeGridMap.OLEDragDrop
        If e.pData.GetFormat(SubfieldFormat) Then
            Dim cSubfield As CscAdvZoneLocSubfield
            cSubfield = CType(e.pData.GetData(SubfieldFormat), CscAdvZoneLocSubfield)
            If Not (cSubfield Is Nothing) Then
                ' The mapping is updated on the highlighted target row, and only that row's cell
                ' is rewritten instead of rebuilding the grid.
                Dim idx As Integer = TreeGridMap.DropHighlight
                UpdateMapping(idx, cSubfield.Id)
                TreeGridMap.set_CellText(idx, 1, cSubfield.Name)
                RaiseEvent Modified()
            End If
        End If
    End Sub

    'Werte zurückgeben
    Private Function GetSubfieldComboString() As String
        Dim strName As String
        Dim strItems As String
        Dim cSubfield As CscAdvZoneLocSubfield
        Dim SubfieldIndex As Integer
        m_HashCombo.Clear()
        strName = My.Resources.ctlSubfields_lng.None
        m_HashCombo.Add(strName, -1)
        strItems = strName + ComboDelimiter
        For SubfieldIndex = 0 To m_Subfields.Count - 1
            cSubfield = m_Subfields(SubfieldIndex)
            strName = cSubfield.Name
            m_HashCombo.Add(strName, cSubfield.Id)
            strItems = strItems & strName + ComboDelimiter
        Next

        Return (strItems)
    End Function

    ''' <summary>
    ''' If the row's tag is a zone, it has no mapping yet, so one is created, appended and stored as
    ''' the new tag, and later changes to that row edit it directly. Otherwise the existing mapping
    ''' gets the new id. CheckMappings then refreshes the error text.
    ''' </summary>
    Private Sub UpdateMapping(ByVal Index As Integer, ByVal Id As Integer)

        Dim ObjekttodeUebergabeparameter As Object
        Dim cMapping As CscAdvZoneLocMapping

        ObjekttodeUebergabeparameter = TreeGridMap.get_ItemDataTag(Index)

        If TypeOf ObjekttodeUebergabeparameter Is CscAdvZoneLocZone Then
            cMapping = New CscAdvZoneLocMappingClass()
            cMapping.ZoneId = CType(ObjekttodeUebergabeparameter, CscAdvZoneLocZone).Id
            cMapping.SubfieldId = Id
            m_Mappings.Append(cMapping)

            TreeGridMap.set_ItemDataTag(Index, cMapping)
        Else
            cMapping = CType(ObjekttodeUebergabeparameter, CscAdvZoneLocMapping)
            cMapping.SubfieldId = Id
        End If

        CheckMappings()
    End Sub

#End Region

#Region "control event handling"
    Private Sub btnInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        AddSubfield()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' A subfield is deleted only when there is a current row and that row is also selected.
        If TreeGridSF.ListIndex <> -1 Then
            If TreeGridSF.get_Selected(TreeGridSF.ListIndex) Then
                DeleteSubfield(TreeGridSF.ListIndex)
            End If
        End If
    End Sub

    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If TreeGridSF.ListIndex >= 0 Then
            ' Any edit in progress is ended before a new name edit starts on the current row.
            TreeGridSF.EndEdit(False)
            TreeGridSF.StartEdit(TreeGridSF.ListIndex, COL_NAME)
        End If

    End Sub

    Private Sub btnGenerate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Dim cZone As CscAdvZoneLocZone
        Dim indexZone As Integer

        ' AdvancedZoneCreator.UpdateMapping is called for every zone with an empty string, and the
        ' grids are then rebuilt from its result.
        For indexZone = 0 To m_Zones.Count - 1
            cZone = m_Zones(indexZone)
            AdvancedZoneCreator.UpdateMapping(m_ZoneLoc, cZone, String.Empty)
        Next

        UpdateControls()
        RaiseEvent Modified()

    End Sub

    ''' <summary>
    ''' Runs before the edit is committed, so setting e.cancel keeps the old name. The name is
    ''' rejected if it is empty, contains a dot, or belongs to another subfield; keeping the current
    ''' name passes the uniqueness check.
    ''' </summary>
    Private Sub TreeGridSF_AfterEdit(ByVal sender As System.Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles TreeGridSF.AfterEdit
        If (e.colNum = COL_NAME) Then
            If e.newString Is Nothing OrElse e.newString.Length = 0 Then
                MessageBox.Show(My.Resources.ctlSubfields_lng.SubfieldNameEmpty, AppTitle)
                e.cancel = True
                Return
            End If

            If e.newString.Contains(".") Then
                MessageBox.Show(My.Resources.ctlSubfields_lng.SubfieldNameNoDotAllowed, AppTitle)
                e.cancel = True
                Return
            End If

            If Not m_Subfields(e.index).Name = e.newString AndAlso m_Subfields.ItemExistsByName(e.newString) Then
                MessageBox.Show(String.Format(My.Resources.ctlSubfields_lng.NameExists, e.newString), AppTitle)
                e.cancel = True
                Return
            End If
        End If
    End Sub

    Private Sub ctlSubfields_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Breitenanpassung nur, wenn Breite größer 0              UND Breite beim letzten Resize größer 0. Verhindert Kalibrierungsprobleme im Designer.
        If (Me.Width > 0) And (m_AppWidthOld > 0) Then
            'Linke Checklist bleibt konstant
            'Mittlerer Abstand = rechte Checklists = 8

            '     kalibriert in Pixel (!) unverändert lassen
            grbSubfieldDefinition.Left = 4 + 4
            ' With a width of 508, (508 - 108) / 2 = 200, so this group is 200 - 8 - 4 + 108 = 296
            ' wide. The mapping group then starts at 296 + 16 = 312, is 188 wide and ends at 500.
            grbSubfieldDefinition.Width = CInt((Me.Width - 108) / 2 - (4 + 4) - 4 + 108)   '108 = Buttonbreite ("Erkennen") * 1,5

            grbZoneFieldMapping.Left = grbSubfieldDefinition.Width + (4 + 4) + (4 + 4)
            grbZoneFieldMapping.Width = CInt((Me.Width - 108) / 2 - (4 + 4) - 4)

        End If
        ' The width is stored on every resize, so the first resize only records it and the layout
        ' changes start with the next one.
        m_AppWidthOld = Width
    End Sub

#End Region

End Class
