' Edits a zone locator's subfields and the zone-to-subfield mappings in two tree grids, and keeps
' both in step with the locator's zone, subfield and mapping collections. ZoneLoc and dlgLocZone
' must be assigned before InitialUpdate, because every grid routine reads the cached collections
' without null checks. Subfield edits write straight into the subfield objects, while mapping
' changes, made through a combo or by dragging a subfield onto a zone row, go through
' UpdateMapping. UpdateControls rebuilds both grids, flags custom subfields that have no mapping
' and sets the button states. m_bEditing is raised during rebuilds and edit commits so that
' DeleteSubfield does nothing meanwhile.
Imports Galtarix.Cascade.A2iAZoneLoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.TreeGrid
Imports Infragistics.Win.Misc
Imports Galtarix.Shared.modMain

Public Class ctlSubfields
    Inherits System.Windows.Forms.UserControl
    Implements ILocZoneControl

    ''' <summary>
    ''' Data-object format id. The drag source stores the subfield under it, and the drop target
    ''' accepts only data that carries it, so both sides must use the same value.
    ''' </summary>
    Private Const SubfieldFormat As Integer = 100
    ''' <summary>
    ''' Separates the entries of a combo string and is passed to StartCombo together with it, so the
    ''' grid can split the list.
    ''' </summary>
    Private Const ComboDelimiter As String = "|"

    ''' <summary>
    ''' Maps each entry text of the mapping combo to a subfield id, with the "None" text mapped to
    ''' -1. It is rebuilt every time the combo opens and read back in TreeGridMap_AfterEdit.
    ''' </summary>
    Private m_HashCombo As Hashtable
    Private m_oResMgr As System.Resources.ResourceManager
    Private m_LocatorDef As CscLocatorDef
    Private m_ZoneLoc As CscA2iAZoneLocator
    Private m_Zones As CscA2iAZoneLocZones
    Private m_Subfields As CscA2iAZoneLocSubfields
    Private m_Mappings As CscA2iAZoneLocMappings
    ''' <summary>
    ''' True while a grid is being rebuilt or an edit is being committed. DeleteSubfield refuses to
    ''' act while it is set.
    ''' </summary>
    Private m_bEditing As Boolean
    Private m_dlgLocZone As dlgLocZone
    ''' <summary>
    ''' Width seen at the previous Resize. It stays zero until the first Resize, so that first call
    ''' only records the width and lays nothing out.
    ''' </summary>
    Private m_AppWidthOld As Integer
    Private m_bInitialized As Boolean

    ''' <summary>
    ''' Bold version of the default font, used for the name cell of predefined subfields.
    ''' </summary>
    Private m_font As System.Drawing.Font

    Public Sub New()
        MyBase.New()

        Me.m_oResMgr = New System.Resources.ResourceManager("Galtarix.Locator.A2iAZone.ctlSubfields_lng", GetType(ctlSubfields).Module.Assembly)
        Me.m_AppWidthOld = 0
        Me.m_bInitialized = False
        Me.m_font = New System.Drawing.Font(Control.DefaultFont, System.Drawing.FontStyle.Bold)

        Me.m_HashCombo = New Hashtable()

        ' Held true across InitializeComponent so that a delete cannot run while the designer code
        ' is building the controls.
        m_bEditing = True
        InitializeComponent()
        m_bInitialized = True
        m_bEditing = False

        ' Windows Forms accepts a transparent BackColor only when SupportsTransparentBackColor is
        ' set, so the style has to come before the colour.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = System.Drawing.Color.Transparent

        ' The error provider shows the "unmapped subfields" message from CheckMappings at the
        ' bottom right of the subfield panel.
        Me.epSubfields.SetIconAlignment(Me.TreeGridSF_Panel, ErrorIconAlignment.BottomRight)

    End Sub

    Public Event Modified As ILocZoneControl.ModifiedEventHandler Implements ILocZoneControl.Modified
    Public Event ShowHelp As ILocZoneControl.ShowHelpEventHandler Implements ILocZoneControl.ShowHelp
    ''' <summary>
    ''' Raised after a rename with the old and new names, so listeners can update anything that
    ''' refers to the subfield by name.
    ''' </summary>
    Public Event SubfieldChanged(ByVal OldName As String, ByVal NewName As String)

    ''' <summary>
    ''' Columns have to be defined before UpdateControls fills the rows.
    ''' </summary>
    Public Sub InitialUpdate() Implements ILocZoneControl.InitialUpdate
        TreeGridSFInit()
        TreeGridMapInit()
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Order matters here. The mapping grid rebuild prunes stale mappings before CheckMappings
    ''' reads them. Rename is offered only when at least one custom subfield exists, and Generate
    ''' only when some zone lacks a mapping. The final call sets the Delete button state.
    ''' </summary>
    Public Sub UpdateControls() Implements ILocZoneControl.UpdateControls
        TreeGridSFUpdateAll()
        TreeGridMapUpdateAll()
        CheckMappings()
        Dim CustomStateEnabled As Boolean = CountCustomSubfields() > 0
        btnInsert.Enabled = True
        btnRename.Enabled = CustomStateEnabled
        btnGenerate.Enabled = CheckGenerateNeeded()

        TreeGridSF_SelectionChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Counts only custom-class subfields; for example, two predefined and one custom give 1. An
    ''' empty collection gives 0.
    ''' </summary>
    Private Function CountCustomSubfields() As Integer
        Dim i As Integer
        CountCustomSubfields = 0
        If m_Subfields.Count > 0 Then
            For i = 0 To m_Subfields.Count - 1
                If (m_Subfields.Item(i).Class = CscA2iAZoneLocSubfieldClass.CscA2iAZoneLocSubfieldClassCustom) Then
                    CountCustomSubfields += 1
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Activating refreshes everything from the locator. Deactivating drops mappings whose zone or
    ''' subfield no longer exists.
    ''' </summary>
    Public Sub Activate(ByVal Activate As Boolean) Implements ILocZoneControl.Activate
        If (Activate = True) Then
            UpdateControls()
        Else
            ReorganizeMappings()
        End If
    End Sub

    ''' <summary>
    ''' Nothing to do, because every edit in this control is written straight into the locator's
    ''' collections.
    ''' </summary>
    Public Sub Save() Implements ILocZoneControl.Save

    End Sub

    ''' <summary>
    ''' Caches the locator's three collections, so Value must not be Nothing. The rest of the
    ''' control reads only these cached references.
    ''' </summary>
    Public WriteOnly Property ZoneLoc() As CscA2iAZoneLocator
        Set(ByVal Value As CscA2iAZoneLocator)
            Me.m_ZoneLoc = Value
            Me.m_Zones = m_ZoneLoc.Zones
            Me.m_Subfields = m_ZoneLoc.Subfields
            Me.m_Mappings = m_ZoneLoc.Mappings

        End Set
    End Property

    Public WriteOnly Property dlgLocZone() As dlgLocZone
        Set(ByVal Value As dlgLocZone)
            Me.m_dlgLocZone = Value
        End Set
    End Property

    ''' <summary>
    ''' Walks backwards so that Remove(i) never shifts an item that has not been visited yet. A
    ''' mapping is dropped when either its zone or its subfield id is missing.
    ''' </summary>
    Private Sub ReorganizeMappings()
        Dim i As Integer
        Dim Mapping As CscA2iAZoneLocMapping

        If Not (Me.m_Mappings Is Nothing) Then
            If m_Mappings.Count > 0 Then
                For i = m_Mappings.Count - 1 To 0 Step -1
                    Mapping = m_Mappings.Item(i)
                    If Not m_Zones.ItemExistsById(Mapping.ZoneId) Or Not m_Subfields.ItemExistsById(Mapping.SubfieldId) Then
                        Call m_Mappings.Remove(i)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index is a grid row, not a collection position, because check-class subfields are not shown.
    ''' The subfield is therefore taken from the row tag and removed by id. Afterwards the same row,
    ''' clamped to the new count, is selected; for example, deleting row 2 of 3 selects row 1.
    ''' Mappings that used the subfield are pruned during the rebuild.
    ''' </summary>
    Private Sub DeleteSubfield(ByVal Index As Integer)
        Dim Subfield As CscA2iAZoneLocSubfield

        If (Not m_bEditing AndAlso Index >= 0) Then
            Subfield = TreeGridSF.ItemDataTag(Index)
            If (Not Subfield Is Nothing) Then
                m_Subfields.RemoveById(Subfield.Id)
                UpdateControls()

                If (TreeGridSF.ListCount > 0) Then
                    TreeGridSF.ListIndex = Math.Min(Index, TreeGridSF.ListCount - 1)
                    TreeGridSF.Selected(Math.Min(Index, TreeGridSF.ListCount - 1)) = True
                End If
                RaiseEvent Modified()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The new subfield gets the next free id and a name made unique by the dialog. It is appended,
    ''' so after the rebuild in collection order it is expected on the last row. That row is
    ''' selected and rename editing starts at once.
    ''' </summary>
    Private Sub AddSubfield()
        Dim Subfield As CscA2iAZoneLocSubfield

        Subfield = New CscA2iAZoneLocSubfield
        Subfield.Id = Me.m_Subfields.GetNextId()
        Subfield.Name = m_dlgLocZone.GetUniqueSubfieldName("")
        Call m_Subfields.Append(Subfield)
        UpdateControls()

        Dim IDx As Integer
        IDx = TreeGridSF.ListCount - 1
        TreeGridSF.ListIndex = IDx
        TreeGridSF.Selected(IDx) = True
        RaiseEvent Modified()
        btnRename_Click(Me, EventArgs.Empty)
    End Sub


    ''' <summary>
    ''' Collects the names of custom subfields that no mapping references. For unmapped A and B, the
    ''' text becomes " A, B," and then " A, B", and is prefixed with the localized message. An empty
    ''' text clears the error icon.
    ''' </summary>
    Private Sub CheckMappings()
        Dim Subfield As CscA2iAZoneLocSubfield
        Dim i As Integer
        Dim j As Integer
        Dim Id As Integer
        Dim bFound As Boolean


        Dim strError As String = ""
        For i = 0 To m_Subfields.Count - 1
            Subfield = m_Subfields.Item(i)
            If (Subfield.Class = CscA2iAZoneLocSubfieldClass.CscA2iAZoneLocSubfieldClassCustom) Then
                Id = Subfield.Id
                bFound = False
                For j = 0 To m_Mappings.Count - 1
                    If (m_Mappings.Item(j).SubfieldId = Id) Then
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    strError = strError & " " & Subfield.Name & ","
                End If
            End If
        Next

        If Len(strError) > 0 Then
            If strError.EndsWith(",") Then
                strError = strError.Substring(0, strError.Length - 1)
            End If
            strError = m_oResMgr.GetString("CheckMappings") & strError
        End If

        epSubfields.SetError(TreeGridSF_Panel, strError)
    End Sub

    ''' <summary>
    ''' Returns True at the first zone without a mapping. With no zones it returns False.
    ''' </summary>
    Private Function CheckGenerateNeeded() As Boolean
        Dim i As Integer
        Dim Zone As CscA2iAZoneLocZone

        For i = 0 To m_Zones.Count - 1
            Zone = m_Zones.Item(i)
            If Not m_Mappings.ItemExistsByZoneId(Zone.Id) Then
                Return True
            End If
        Next

        Return False
    End Function


#Region "Subfield MpsTreeGrid"

    ''' <summary>
    ''' Each column is padded beyond its optimal width, and HorizontalExtent is set to the sum of
    ''' the widths so the horizontal scroll covers every column; for example, 100 + 60 + 60 gives
    ''' 220.
    ''' </summary>
    Private Sub TreeGridSFInit()
        Dim i As Integer
        Dim HorizontalExtent As Integer

        With TreeGridSF
            .Clear()

            ' Define the columns
            .Columns = 3
            .ColumnText(0) = m_oResMgr.GetString("Name")
            .ColumnText(1) = m_oResMgr.GetString("Result")
            .ColumnText(2) = m_oResMgr.GetString("Delimiter")

            ' First calc optimal width of columns by MPSTreeGrid and add something before setting the column width in order to avoid auto size from MpsTreeGrid component ...
            '(without this the vertical scrollbar blocks the access to the last column)
            .ColumnWidth(0) = .CalcOptimalColumnWidth(0) + 25
            .ColumnWidth(1) = .CalcOptimalColumnWidth(1) + 10
            .ColumnWidth(2) = .CalcOptimalColumnWidth(2) + 10

            ' Row-header
            .RowHeaderAppearance = RowHeaderAppearanceConstants.RowHeaderNone

            ' NoFocus style
            .NoFocusStyle = NoFocusStyleConstants.NoFocusAlways

            .OpenEnded = True

            HorizontalExtent = 0
            For i = 0 To .Columns - 1
                HorizontalExtent = HorizontalExtent + .ColumnWidth(i)
            Next
            .HorizontalExtent = HorizontalExtent
        End With
    End Sub

    ''' <summary>
    ''' Check-class subfields get no row, which is why rows carry their subfield in ItemDataTag
    ''' instead of relying on position. The Delimiter cell is filled only when the result type is
    ''' All and stays blank for Best.
    ''' </summary>
    Private Sub TreeGridSFUpdate(ByVal Subfield As CscA2iAZoneLocSubfield)
        Dim ItemIdx As Integer
        Dim CellText As String

        If (Subfield.Class <> CscA2iAZoneLocSubfieldClass.CscA2iAZoneLocSubfieldClassCheck) Then
            With TreeGridSF
                ItemIdx = .AddItem(Subfield.Name)
                .ItemDataTag(ItemIdx) = Subfield
                If Subfield.Class = CscA2iAZoneLocSubfieldClass.CscA2iAZoneLocSubfieldClassPredefined Then
                    .CellFont(ItemIdx, 0) = m_font
                End If

                If (Subfield.ResultType = CscA2iAZoneLocSubfieldResultType.All) Then
                    CellText = m_oResMgr.GetString("All")
                Else
                    CellText = m_oResMgr.GetString("Best")
                End If
                .CellText(ItemIdx, 1) = CellText

                If (Subfield.ResultType = CscA2iAZoneLocSubfieldResultType.All) Then
                    CellText = Subfield.Delimiter
                Else
                    CellText = String.Empty
                End If
                .CellText(ItemIdx, 2) = CellText
            End With
        End If
    End Sub

    ''' <summary>
    ''' Public entry point that simply runs a full refresh.
    ''' </summary>
    Public Sub UpdateZones()
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the collection and restores the previous selection, clamped to the
    ''' new size. A previous row of -1 becomes 0, and row 4 with only 3 rows becomes 2.
    ''' </summary>
    Private Sub TreeGridSFUpdateAll()
        Dim i As Integer
        Dim LastIdx As Integer

        m_bEditing = True
        LastIdx = TreeGridSF.ListIndex
        TreeGridSF.Clear()

        For i = 0 To m_Subfields.Count - 1
            TreeGridSFUpdate(m_Subfields.Item(i))
        Next i

        If (TreeGridSF.ListCount > 0) Then
            If LastIdx = -1 Then
                TreeGridSF.ListIndex = 0
                TreeGridSF.Selected(0) = True
            ElseIf LastIdx >= TreeGridSF.ListCount Then
                TreeGridSF.ListIndex = TreeGridSF.ListCount - 1
                TreeGridSF.Selected(TreeGridSF.ListCount - 1) = True
            Else
                TreeGridSF.ListIndex = LastIdx
                TreeGridSF.Selected(LastIdx) = True
            End If
        End If
        m_bEditing = False
    End Sub

    ''' <summary>
    ''' A second click on a cell starts editing it. Name is free text, Result is a Best/All combo,
    ''' and Delimiter can be edited only when the result type is All.
    ''' </summary>
    Private Sub TreeGridSF_ItemClickAgain(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles TreeGridSF.ItemClickAgain
        Select Case e.colNum
            Case 0  ' Name
                TreeGridSF.StartEdit(e.index, e.colNum)
            Case 1  ' Result
                Dim ComboString As String
                ComboString = m_oResMgr.GetString("Best") & ComboDelimiter & m_oResMgr.GetString("All")
                TreeGridSF.StartCombo(e.index, e.colNum, ComboString, ComboDelimiter)
            Case 2  ' Delimiter only editable if result = all
                With CType(TreeGridSF.ItemDataTag(e.index), CscA2iAZoneLocSubfield)
                    If (.ResultType = CscA2iAZoneLocSubfieldResultType.All) Then
                        TreeGridSF.StartEdit(e.index, e.colNum)
                    End If
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Commits only accepted edits. Any runtime error jumps to the label, so m_bEditing is always
    ''' reset. Result text is compared with the localized "All", and any other text becomes Best.
    ''' The Delimiter cell is refreshed to match the new result type.
    ''' </summary>
    Private Sub TreeGridSF_PostEdit(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_PostEditEvent) Handles TreeGridSF.PostEdit
        Dim Subfield As CscA2iAZoneLocSubfield
        Dim OldName As String
        Dim CellText As String
        Dim lColumn As Short

        If (e.accepted = False) Then Exit Sub
        On Error GoTo EndFunction00

        Subfield = TreeGridSF.ItemDataTag(e.index)
        m_bEditing = True

        lColumn = e.colNum
        Select Case lColumn
            Case 0  ' Name
                If (TreeGridSF.CellText(e.index, 0) <> Subfield.Name) Then
                    OldName = Subfield.Name
                    Subfield.Name = TreeGridSF.CellText(e.index, 0)
                    ' The rename is announced before the mapping grid is rebuilt, and the rebuild
                    ' then shows the new name.
                    RaiseEvent SubfieldChanged(OldName, Subfield.Name)
                    TreeGridMapUpdateAll()
                    RaiseEvent Modified()
                End If
            Case 1  ' Result
                CellText = TreeGridSF.CellText(e.index, 1)
                If (CellText = m_oResMgr.GetString("All")) Then
                    Subfield.ResultType = CscA2iAZoneLocSubfieldResultType.All
                    CellText = Subfield.Delimiter
                Else
                    Subfield.ResultType = CscA2iAZoneLocSubfieldResultType.Best
                    CellText = String.Empty
                End If
                TreeGridSF.CellText(e.index, 2) = CellText
                RaiseEvent Modified()
            Case 2  ' Delimiter
                If (TreeGridSF.CellText(e.index, 2) <> Subfield.Delimiter) Then
                    Subfield.Delimiter = TreeGridSF.CellText(e.index, 2)
                    RaiseEvent Modified()
                End If
        End Select

EndFunction00:
        m_bEditing = False
    End Sub

    ''' <summary>
    ''' The Delete key obeys the Delete button state, so it cannot remove a predefined subfield. F2
    ''' starts editing the name cell of the current row.
    ''' </summary>
    Private Sub TreeGridSF_KeyUpEvent(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyUpEvent) Handles TreeGridSF.KeyUpEvent
        If TreeGridSF.ListIndex > -1 Then
            Select Case e.keyCode
                Case System.Windows.Forms.Keys.Delete
                    If btnDelete.Enabled Then
                        DeleteSubfield(TreeGridSF.ListIndex)
                    End If
                Case System.Windows.Forms.Keys.F2
                    TreeGridSF.StartEdit(TreeGridSF.ListIndex, 0)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Puts the selected subfield object into the drag data under SubfieldFormat. The allowed
    ''' effect is the same value that TreeGridMap_OLEDragOver reports for data it accepts.
    ''' </summary>
    Private Sub TreeGridSF_OLEStartDrag(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEStartDragEvent) Handles TreeGridSF.OLEStartDrag
        Dim Subfield As CscA2iAZoneLocSubfield
        Dim Index As Integer

        Index = TreeGridSF.ListIndex
        If (Index >= 0) Then
            Subfield = CType(TreeGridSF.ItemDataTag(Index), CscA2iAZoneLocSubfield)
            If Not Subfield Is Nothing Then
                CType(e.pData, Galtarix.Memphis.TreeGrid.IMpsTGDataObject).SetData(Subfield, SubfieldFormat)
                e.allowedEffects = 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only name cells of non-custom subfields get a tooltip. It is formatted from the predefined
    ''' name and a key chosen by the locator's reader type.
    ''' </summary>
    Private Sub TreeGridSF_ToolTipCell(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ToolTipCellEvent) Handles TreeGridSF.ToolTipCell
        Dim Subfield As CscA2iAZoneLocSubfield

        If e.column = 0 Then
            Subfield = CType(TreeGridSF.ItemDataTag(e.itemIndex), CscA2iAZoneLocSubfield)
            If (Subfield.Class <> CscA2iAZoneLocSubfieldClass.CscA2iAZoneLocSubfieldClassCustom) Then
                Dim Key As String
                If (m_ZoneLoc.Reader = CscA2iAZoneLocReader.CscA2iAZoneLocReaderCheck) Then
                    Key = "CheckReader"
                Else
                    Key = "FieldReader"
                End If
                e.text = String.Format(m_oResMgr.GetString("PredefinedField"), Subfield.PredefinedName, Key)
            End If
        End If
    End Sub

#End Region

#Region "Mapping MpsTreeGrid"

    ''' <summary>
    ''' Same layout steps as the subfield grid, with wider padding on both columns.
    ''' </summary>
    Private Sub TreeGridMapInit()
        Dim i As Integer
        Dim HorizontalExtent As Integer

        With TreeGridMap
            .Clear()

            ' Define the columns
            .Columns = 2
            .ColumnText(0) = m_oResMgr.GetString("Zone")
            .ColumnText(1) = m_oResMgr.GetString("Subfield")

            ' First calc optimal width of columns by MPSTreeGrid and add something before setting the column width in order to avoid auto size from MpsTreeGrid component ...
            '(without this the vertical scrollbar blocks the access to the last column)
            .ColumnWidth(0) = .CalcOptimalColumnWidth(0) + 40
            .ColumnWidth(1) = .CalcOptimalColumnWidth(1) + 40
            ' Row-header
            .RowHeaderAppearance = RowHeaderAppearanceConstants.RowHeaderNone

            ' NoFocus style
            .NoFocusStyle = NoFocusStyleConstants.NoFocusAlways

            .OpenEnded = True

            HorizontalExtent = 0
            For i = 0 To .Columns - 1
                HorizontalExtent = HorizontalExtent + .ColumnWidth(i)
            Next
            .HorizontalExtent = HorizontalExtent
        End With
    End Sub

    ''' <summary>
    ''' Pruning comes first, so every remaining mapping refers to an existing subfield before
    ''' ItemById is called. Each zone gets one row, in zone order. The row tag holds the zone's
    ''' mapping when one exists and the zone itself otherwise, and UpdateMapping relies on that
    ''' difference. The selection is restored as in the subfield grid.
    ''' </summary>
    Private Sub TreeGridMapUpdateAll()
        Dim i As Integer
        Dim Index As Integer
        Dim LastIdx As Integer
        Dim Subfield As CscA2iAZoneLocSubfield
        Dim Zone As CscA2iAZoneLocZone
        Dim Mapping As CscA2iAZoneLocMapping

        ReorganizeMappings()

        m_bEditing = True
        LastIdx = TreeGridMap.ListIndex
        TreeGridMap.Clear()

        With TreeGridMap
            For i = 0 To m_Zones.Count - 1
                Zone = m_Zones.Item(i)
                Index = .AddItem(Zone.Name)
                If m_Mappings.ItemExistsByZoneId(Zone.Id) Then
                    Mapping = m_Mappings.ItemByZoneId(Zone.Id)
                    Subfield = m_Subfields.ItemById(Mapping.SubfieldId)
                    .CellText(Index, 1) = Subfield.Name
                Else
                    Mapping = Nothing
                    .CellText(Index, 1) = m_oResMgr.GetString("None")
                End If
                If Mapping Is Nothing Then
                    .ItemDataTag(Index) = Zone
                Else
                    .ItemDataTag(Index) = Mapping
                End If
            Next i
        End With

        If (TreeGridMap.ListCount > 0) Then
            If LastIdx = -1 Then
                TreeGridMap.ListIndex = 0
                TreeGridMap.Selected(0) = True
            ElseIf LastIdx >= TreeGridMap.ListCount Then
                TreeGridMap.ListIndex = TreeGridMap.ListCount - 1
                TreeGridMap.Selected(TreeGridMap.ListCount - 1) = True
            Else
                TreeGridMap.ListIndex = LastIdx
                TreeGridMap.Selected(LastIdx) = True
            End If
        End If
        m_bEditing = False

    End Sub

    ''' <summary>
    ''' A click with e.button equal to 1 on the Subfield column opens a combo whose entries are
    ''' rebuilt on every open.
    ''' </summary>
    Private Sub TreeGridMap_ItemClick(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickEvent) Handles TreeGridMap.ItemClick
        Dim ComboString As String

        If ((e.button = 1) And (e.colNum = 1)) Then
            ' Only for column 1
            ComboString = GetSubfieldComboString()
            TreeGridMap.StartCombo(e.index, e.colNum, ComboString, ComboDelimiter)
        End If

    End Sub

    ''' <summary>
    ''' The chosen text is turned back into an id through m_HashCombo, with "None" giving -1. The
    ''' following UpdateControls prunes a mapping with id -1 unless some subfield has that id.
    ''' </summary>
    Private Sub TreeGridMap_AfterEdit(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles TreeGridMap.AfterEdit
        Dim SubfieldId As Integer

        If e.colNum = 1 Then
            SubfieldId = CType(m_HashCombo(e.newString), Integer)
            UpdateMapping(e.index, SubfieldId)
            UpdateControls()
            RaiseEvent Modified()
        End If
    End Sub

    ''' <summary>
    ''' The drop effect stays 0 unless the dragged data carries a subfield.
    ''' </summary>
    Private Sub TreeGridMap_OLEDragOver(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragOverEvent) Handles TreeGridMap.OLEDragOver
        e.effect = 0
        If CType(e.pData, Galtarix.Memphis.TreeGrid.IMpsTGDataObject).GetFormat(SubfieldFormat) Then
            e.effect = 4
        End If
    End Sub

    ''' <summary>
    ''' The drop target row is the grid's drop highlight. Only that row's cell is updated, with no
    ''' full rebuild.
    ''' </summary>
    Private Sub TreeGridMap_OLEDragDrop(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_OLEDragDropEvent) Handles TreeGridMap.OLEDragDrop
        Dim Subfield As CscA2iAZoneLocSubfield
        Dim Index As Integer

        If (CType(e.pData, Galtarix.Memphis.TreeGrid.IMpsTGDataObject).GetFormat(SubfieldFormat)) Then
            Subfield = CType(CType(e.pData, Galtarix.Memphis.TreeGrid.IMpsTGDataObject).GetData(SubfieldFormat), CscA2iAZoneLocSubfield)
            If Not Subfield Is Nothing Then
                Index = TreeGridMap.DropHighlight
                UpdateMapping(Index, Subfield.Id)
                TreeGridMap.CellText(Index, 1) = Subfield.Name
                RaiseEvent Modified()
            End If
        End If
    End Sub

    ''' <summary>
    ''' "None" comes first, followed by custom subfields only, and every entry is followed by the
    ''' delimiter; for example, "None|A|B|". The hashtable is filled in the same pass, so combo text
    ''' and ids stay matched.
    ''' </summary>
    Private Function GetSubfieldComboString() As String
        Dim Subfield As CscA2iAZoneLocSubfield
        Dim Name As String
        Dim ComboString As String

        m_HashCombo.Clear()

        Name = m_oResMgr.GetString("None")
        m_HashCombo.Add(Name, -1)
        ComboString = Name & ComboDelimiter
        For i As Integer = 0 To m_Subfields.Count - 1
            Subfield = m_Subfields.Item(i)
            If (Subfield.Class = CscA2iAZoneLocSubfieldClass.CscA2iAZoneLocSubfieldClassCustom) Then
                Name = Subfield.Name
                m_HashCombo.Add(Name, Subfield.Id)
                ComboString = ComboString & Name & ComboDelimiter
            End If
        Next

        Return ComboString
    End Function

    ''' <summary>
    ''' If the row tag is still a zone, a new mapping is appended and replaces the tag, so a later
    ''' change edits it instead of appending another. If the tag is a mapping, its subfield id is
    ''' changed in place. Either way, the error icon is refreshed afterwards.
    ''' </summary>
    Private Sub UpdateMapping(ByVal Index As Integer, ByVal Id As Integer)
        Dim Zone As CscA2iAZoneLocZone
        Dim Mapping As CscA2iAZoneLocMapping
        Dim cazlmp As CscA2iAZoneLocMapping
        Dim obTmpObj As Object

        obTmpObj = TreeGridMap.ItemDataTag(Index)
        If TypeOf (obTmpObj) Is CscA2iAZoneLocZone Then
            ' Assume that there is no mapping for this zone, because ItemDataTag is a zone
            Mapping = New CscA2iAZoneLocMapping()
            Zone = obTmpObj
            Mapping.ZoneId = Zone.Id
            Mapping.SubfieldId = Id
            m_Mappings.Append(Mapping)
            TreeGridMap.ItemDataTag(Index) = Mapping    ' Save a reference to the mapping in the tree-grid control to avoid future searching
        Else
            cazlmp = obTmpObj
            cazlmp.SubfieldId = Id
        End If

        CheckMappings()
    End Sub

#End Region

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        AddSubfield()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If (Me.TreeGridSF.ListIndex <> -1 AndAlso Me.TreeGridSF.Selected(Me.TreeGridSF.ListIndex) = True) Then
            DeleteSubfield(TreeGridSF.ListIndex)
        End If
    End Sub

    ''' <summary>
    ''' Any running edit is ended first, so the new edit on the name cell starts cleanly.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        If (TreeGridSF.ListIndex >= 0) Then
            TreeGridSF.EndEdit(False)
            TreeGridSF.StartEdit(TreeGridSF.ListIndex, 0)
        End If
    End Sub

    ''' <summary>
    ''' Asks the dialog to check the mapping of every zone, then refreshes the grids and reports a
    ''' change.
    ''' </summary>
    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Dim i As Integer
        Dim Zone As CscA2iAZoneLocZone

        For i = 0 To m_Zones.Count - 1
            Zone = m_Zones.Item(i)
            m_dlgLocZone.CheckMapping(Zone, "")
        Next
        UpdateControls()
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Rejects an empty name, a name containing a dot, or a name another subfield already uses.
    ''' Keeping the current name unchanged is not treated as a duplicate.
    ''' </summary>
    Private Sub TreeGridSF_AfterEdit(ByVal sender As Object, ByVal e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles TreeGridSF.AfterEdit
        If (e.colNum = 0) Then
            If e.newString Is Nothing OrElse e.newString.Length = 0 Then
                Call MsgBox(m_oResMgr.GetString("ZoneNameEmpty"), MsgBoxStyle.OkOnly, AppTitle)
                e.cancel = True
            ElseIf e.newString.Contains(".") Then
                MessageBox.Show(m_oResMgr.GetString("SubfieldNameNoDotAllowed"), AppTitle)
                e.cancel = True
            ElseIf CType(TreeGridSF.ItemDataTag(e.index), CscA2iAZoneLocSubfield).Name <> e.newString AndAlso Me.m_Subfields.ItemExistsByName(e.newString) Then
                MessageBox.Show(String.Format(m_oResMgr.GetString("NameExists"), e.newString), AppTitle)
                e.cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits the width between the two group boxes, giving the left one an extra LeftMargin +
    ''' Weight. For a width of 500, the left box gets (500 - 108) / 2 - 12 + 108 = 292. The right
    ''' box starts at 308 and is 184 wide, so it ends at 492.
    ''' </summary>
    Private Sub ctlSubfields_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Const LeftMargin As Integer = 8
        Const Weight As Integer = 100

        If (Me.Width > 0) And (m_AppWidthOld > 0) Then
            grbSubfieldDefinition.Left = LeftMargin
            grbSubfieldDefinition.Width = CInt((Me.Width - (LeftMargin + Weight)) / 2 - 8 - 4 + (LeftMargin + Weight))

            grbZoneFieldMapping.Left = grbSubfieldDefinition.Width + 8 + LeftMargin
            grbZoneFieldMapping.Width = CInt((Me.Width - (LeftMargin + Weight)) / 2 - 8 - 4)
        End If
        m_AppWidthOld = Me.Width


    End Sub

    ''' <summary>
    ''' Delete is enabled only when custom subfields exist and the selected row is not predefined;
    ''' for example, selecting a predefined row disables it even if custom subfields exist.
    ''' </summary>
    Private Sub TreeGridSF_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeGridSF.SelectionChanged
        Dim CustomStateEnabld As Boolean = CountCustomSubfields() > 0
        If (CustomStateEnabld AndAlso TreeGridSF.ListIndex >= 0 AndAlso CType(TreeGridSF.ItemDataTag(TreeGridSF.ListIndex), CscA2iAZoneLocSubfield).Class = CscA2iAZoneLocSubfieldClass.CscA2iAZoneLocSubfieldClassPredefined) Then
            CustomStateEnabld = False
        End If
        btnDelete.Enabled = CustomStateEnabld
    End Sub

End Class
