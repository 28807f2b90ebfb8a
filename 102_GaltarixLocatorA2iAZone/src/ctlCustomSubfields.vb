' A Windows Forms user control that edits the mapped (Classic class) subfields of a zone locator.
' A one-column tree grid lists those subfields, while a four-column text-mapping grid and the
' delimiter, location and confidence text boxes show the properties of the selected one. The host
' sets ZoneLoc and dlgLocZone before calling InitialUpdate, which builds both grids and then
' refreshes everything through UpdateControls. Each grid row holds its subfield object in
' ItemDataTag, so edits write straight into that object and raise Modified. Text mappings are
' stored by clearing the subfield's list and re-adding every grid row in order.
Imports System.Resources
Imports Galtarix.Cascade.A2iAZoneLoc
Imports Galtarix.Cascade.A2iAZoneLoc.CscA2iAZoneLocSubfieldClass
Imports Galtarix.Cascade.A2iAZoneLoc.CscA2iAZoneLocReader
Imports Galtarix.Memphis.TreeGrid.RowHeaderAppearanceConstants
Imports Galtarix.Memphis.TreeGrid.NoFocusStyleConstants
Imports Galtarix.Memphis.TreeGrid.ItemClickAgainConstants
Imports Galtarix.Shared
Imports System.Diagnostics.CodeAnalysis

''' <exclude/>
<SuppressMessage("Microsoft.MSInternal", "CA903:InternalsVisibleTo")> _
Partial Public Class ctlCustomSubfields
    Implements ILocZoneControl

    ''' <summary>
    ''' Supplies the localized column headers and message texts, read from this control's own
    ''' assembly.
    ''' </summary>
    Private m_oResMgr As ResourceManager = New ResourceManager("Galtarix.Locator.A2iAZone.ctlCustomSubfields_lng", GetType(ctlCustomSubfields).Module.Assembly)
    ''' <summary>
    ''' Its Reader decides whether the parent container is enabled at all.
    ''' </summary>
    Private m_ZoneLoc As CscA2iAZoneLocator
    ''' <summary>
    ''' Cached from m_ZoneLoc in the ZoneLoc setter; the same subfield objects are stored as row
    ''' tags in TreeGridSF, so changes made through either are the same change.
    ''' </summary>
    Private m_Subfields As CscA2iAZoneLocSubfields
    ''' <summary>
    ''' True while TreeGridSF is rebuilt or a name edit is committed; DeleteSubfield does nothing
    ''' while it is set. It starts True and the constructor clears it once the designer controls
    ''' exist.
    ''' </summary>
    Private m_bEditing As Boolean = True
    ''' <summary>
    ''' Used only to produce a unique name for a newly added subfield, so it must be set before
    ''' AddSubfield runs.
    ''' </summary>
    Private m_dlgLocZone As dlgLocZone
    ''' <summary>
    ''' Designer caption of the properties group, captured in InitialUpdate and restored whenever no
    ''' subfield is selected.
    ''' </summary>
    Private m_propertiesText As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        m_bEditing = False

        ' WinForms accepts Color.Transparent as BackColor only when SupportsTransparentBackColor
        ' is set, so the style must come before the colour.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Requires ZoneLoc to be set and the control to be parented. The caption is captured first,
    ''' because later steps overwrite grbProperties.Text with the selected subfield's name.
    ''' </summary>
    Public Sub InitialUpdate() Implements ILocZoneControl.InitialUpdate
        m_propertiesText = grbProperties.Text
        TreeGridSFInit()
        TreeGridTMInit()
        ' The whole parent container is enabled only for the
        ' CscA2iAZoneLocReaderGaltarixZoneAnywhere reader; any other reader leaves every control
        ' in it disabled.
        Me.Parent.Enabled = (m_ZoneLoc.Reader = CscA2iAZoneLocReaderGaltarixZoneAnywhere)
        UpdateControls()
    End Sub

    Public Sub UpdateControls() Implements ILocZoneControl.UpdateControls
        ' The grid is rebuilt before anything else, so the mapped-subfield count and the selection
        ' below describe its new rows.
        TreeGridSFUpdateAll()
        ' Insert is always allowed, while Rename needs at least one mapped subfield to exist.
        Dim enableControls As Boolean = CountMappedSubfields() > 0
        btnInsert.Enabled = True
        btnRename.Enabled = enableControls
        ' Called directly with Nothing arguments so the buttons and property controls follow the
        ' current row even when the rebuild raised no selection event.
        TreeGridSF_SelectionChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Uses the same Class filter as TreeGridSFUpdate, so the result equals the number of rows in
    ''' TreeGridSF. For example, three subfields of which one is Classic give 1.
    ''' </summary>
    Private Function CountMappedSubfields() As Integer
        Dim count As Integer = 0
        If m_Subfields.Count > 0 Then
            For i As Integer = 0 To m_Subfields.Count - 1
                If m_Subfields(i).Class = CscA2iAZoneLocSubfieldClassic Then
                    count = count + 1
                End If
            Next
        End If
        Return count
    End Function

    Public Sub Activate(ByVal Activate As Boolean) Implements ILocZoneControl.Activate
        ' Only activation refreshes the control; deactivation leaves it as it is.
        If Activate Then
            UpdateControls()
        End If
    End Sub

    Public Sub Save() Implements ILocZoneControl.Save
        ' There is nothing to flush here, because the handlers below write each change into the
        ' subfield objects as it is made.
        Return
    End Sub

    Public WriteOnly Property ZoneLoc() As CscA2iAZoneLocator
        Set(ByVal value As CscA2iAZoneLocator)
            m_ZoneLoc = value
            ' m_Subfields follows whichever locator was assigned last.
            m_Subfields = m_ZoneLoc.Subfields
        End Set
    End Property

    Public WriteOnly Property dlgLocZone() As dlgLocZone
        Set(ByVal value As dlgLocZone)
            m_dlgLocZone = value
        End Set
    End Property

    ''' <summary>
    ''' Index is a grid row, not a collection index, because rows skip non-Classic subfields. The
    ''' subfield is therefore found through the row tag and removed by Id; with [A (other class), B
    ''' (Classic)], B is row 0 but collection item 1.
    ''' </summary>
    Private Sub DeleteSubfield(ByVal Index As Integer)
        If Not m_bEditing Then
            If Index >= 0 Then
                Dim Subfield As CscA2iAZoneLocSubfield = TreeGridSF.ItemDataTag(Index)
                If Subfield IsNot Nothing Then
                    'Delete subfield
                    m_Subfields.RemoveById(Subfield.Id)
                    UpdateControls()
                    If (TreeGridSF.ListCount > 0) Then
                        ' Keeps the same row position or falls back to the new last row. Deleting
                        ' row 2 of 3 leaves 2 rows, and Min(2, 1) selects row 1.
                        TreeGridSF.ListIndex = Math.Min(Index, TreeGridSF.ListCount - 1)
                        TreeGridSF.Selected(Math.Min(Index, TreeGridSF.ListCount - 1)) = True
                    End If

                    RaiseEvent Modified()
                End If
            End If
        End If
    End Sub

    Private Sub AddSubfield()
        Dim Subfield As CscA2iAZoneLocSubfield
        Subfield = New CscA2iAZoneLocSubfield
        ' The new subfield gets the next Id and a unique name built from an empty base. Its
        ' Classic class is what makes it appear in TreeGridSF.
        Subfield.Id = m_Subfields.GetNextId()
        Subfield.Name = m_dlgLocZone.GetUniqueSubfieldName("")
        Subfield.Class = CscA2iAZoneLocSubfieldClassic

        m_Subfields.Append(Subfield)
        TreeGridSFUpdateAll()
        Dim Index As Integer
        ' Append puts the subfield at the end of the collection, and each Classic subfield adds
        ' one row, so the new subfield is the last row.
        Index = TreeGridSF.ListCount - 1
        TreeGridSF.ListIndex = Index
        TreeGridSF.Selected(Index) = True
        UpdateControls()
        RaiseEvent Modified()

        ' Opens the name editor on the new row so the user can replace the generated name straight
        ' away.
        btnRename_Click(Me, System.EventArgs.Empty)
    End Sub
    Private Sub TreeGridSFInit()
        TreeGridSF.Clear()
        TreeGridSF.Columns = 1
        TreeGridSF.ColumnText(0) = m_oResMgr.GetString("Name")
        ' Sizes the column to its contents plus 25 pixels of padding.
        TreeGridSF.ColumnWidth(0) = TreeGridSF.CalcOptimalColumnWidth(0) + 25
        TreeGridSF.RowHeaderAppearance = None
        TreeGridSF.NoFocusStyle = HighlightRow
        TreeGridSF.OpenEnded = True

        'scrollbar stuff
        Dim lExt As Integer = 0, i As Integer
        ' The horizontal scroll extent is the sum of all column widths; with this single column it
        ' equals that column's width.
        For i = 0 To TreeGridSF.Columns - 1
            lExt = lExt + TreeGridSF.ColumnWidth(i)
        Next
        TreeGridSF.HorizontalExtent = lExt
    End Sub

    Private Sub TreeGridTMInit()
        'Initialise grid for text mapping.
        gridTextMappings.Width = tbLocation.Right - gridTextMappings.Left
        ' The grid fills across to tbLocation's right edge and ends above tbLocation, leaving the
        ' same gap that separates tbLocation from tbConfidence. With grid Top 50, tbLocation Top
        ' 200 and Bottom 220, and tbConfidence Top 230, the height is 200 - 50 - 10 = 140.
        gridTextMappings.Height = tbLocation.Top - gridTextMappings.Top - (tbConfidence.Top - tbLocation.Bottom)
        gridTextMappings.Clear()
        ' Column 0 is the output path and columns 1 to 3 are the regex prefix, match and replace;
        ' every reader and writer below uses these indices.
        gridTextMappings.Columns = 4
        gridTextMappings.ColumnText(0) = m_oResMgr.GetString("ColOutputPath")
        gridTextMappings.ColumnText(1) = m_oResMgr.GetString("ColRegexPrefix")
        gridTextMappings.ColumnText(2) = m_oResMgr.GetString("ColRegexMatch")
        gridTextMappings.ColumnText(3) = m_oResMgr.GetString("ColRegexReplace")

        gridTextMappings.RowHeaderAppearance = None
        gridTextMappings.NoFocusStyle = HighlightRow
        gridTextMappings.OpenEnded = True

        FitColumnsGridTextMappings()
    End Sub

    Private Sub TreeGridSFUpdate(ByVal subfield As CscA2iAZoneLocSubfield)
        ' Mapped SFs only are shown.
        If subfield.Class = CscA2iAZoneLocSubfieldClassic Then
            Dim index As Integer

            ' The subfield object itself becomes the row tag, and every handler gets its subfield
            ' back from that tag.
            index = TreeGridSF.AddItem(subfield.Name)
            TreeGridSF.ItemDataTag(index) = subfield
        End If
    End Sub

    Private Sub TreeGridSFUpdateAll()
        ' Raised so a delete triggered while rows are cleared and re-added does nothing; it is
        ' cleared again at the end.
        m_bEditing = True

        Dim index As Integer

        'save selected item
        index = TreeGridSF.ListIndex

        ' Rows are always rebuilt from scratch, so row order follows the collection order of the
        ' Classic subfields.
        TreeGridSF.Clear()

        For i As Integer = 0 To m_Subfields.Count - 1
            TreeGridSFUpdate(m_Subfields(i))
        Next

        ' With no rows, no selection is made. Otherwise the old index is kept if it still fits.
        ' For example, an old index of 4 with only 3 rows now selects row 2.
        If TreeGridSF.ListCount > 0 Then
            If index = -1 Then
                ' nothing selected, select first item
                TreeGridSF.ListIndex = 0
                TreeGridSF.Selected(0) = True
            ElseIf index >= TreeGridSF.ListCount Then
                ' selected index is out of bound, possible last element has gone. Select the new last one.
                TreeGridSF.ListIndex = TreeGridSF.ListCount - 1
                TreeGridSF.Selected(TreeGridSF.ListCount - 1) = True
            Else
                ' set selection to same index as before
                TreeGridSF.ListIndex = index
                TreeGridSF.Selected(index) = True
            End If
        End If

        m_bEditing = False
    End Sub
    
    Private Sub TreeGridSF_ItemClickAgain(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles TreeGridSF.ItemClickAgain
        Dim index As Integer
        Dim colNum As Short

        index = e.index
        colNum = CShort(e.colNum)

        ' Only the name column (the only column) can be edited, and only by clicking a row that is
        ' already selected.
        If colNum = 0 Then
            'Already selected --> start editing
            TreeGridSF.StartEdit(index, colNum)
        End If
    End Sub

    Private Sub TreeGridSF_PostEdit(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_PostEditEvent) Handles TreeGridSF.PostEdit
        Dim index As Integer
        Dim colNum As Short
        Dim accepted As Boolean
        Dim Subfield As ICscA2iAZoneLocSubfield

        index = e.index
        colNum = CShort(e.colNum)
        accepted = e.accepted
        ' Only accepted edits are applied; the new name has already been checked in
        ' TreeGridSF_AfterEdit.
        If accepted Then
            m_bEditing = True
            Try
                Subfield = TreeGridSF.ItemDataTag(index)
                Select Case colNum
                    Case 0 'Name
                        ' An unchanged name returns early and raises nothing; the Finally block
                        ' still resets m_bEditing.
                        If TreeGridSF.CellText(index, 0) = Subfield.Name Then Return
                        Dim sOldName As String = Subfield.Name

                        Subfield.Name = TreeGridSF.CellText(index, 0)
                        grbProperties.Text = LocatorExt.PropertyDlgCaption(Subfield.Name)

                        ' Raised before Modified, with both names, so listeners can follow the
                        ' rename.
                        RaiseEvent SubfieldChanged(sOldName, Subfield.Name)
                        RaiseEvent Modified()

                        Return
                End Select
            Finally
                m_bEditing = False
            End Try
        End If
    End Sub

    Private Sub TreeGridSF_KeyUpEvent(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyUpEvent) Handles TreeGridSF.KeyUpEvent
        ' Both keys act only when a row is selected: Delete removes that subfield and F2 opens its
        ' name editor.
        If TreeGridSF.ListIndex > -1 Then
            Select Case e.keyCode
                Case Keys.Delete
                    DeleteSubfield(TreeGridSF.ListIndex)
                Case Keys.F2
                    TreeGridSF.StartEdit(TreeGridSF.ListIndex, 0)
            End Select
        End If
    End Sub

    Private Sub tbDelimiter_Validated(sender As System.Object, e As System.EventArgs) Handles tbDelimiter.Validated
        'update subfield
        Dim index As Integer = TreeGridSF.ListIndex
        Dim Subfield As CscA2iAZoneLocSubfield
        ' Writes into the subfield of the selected row and does nothing when that row has no
        ' subfield tag.
        Subfield = TreeGridSF.ItemDataTag(index)
        If Subfield IsNot Nothing Then
            Subfield.Delimiter = tbDelimiter.Text
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub tbLocation_Validated(sender As System.Object, e As System.EventArgs) Handles tbLocation.Validated
        'update subfield
        Dim index As Integer = TreeGridSF.ListIndex
        Dim Subfield As CscA2iAZoneLocSubfield
        ' tbLocation is always disabled, so this value changes only through btnLocation_Click,
        ' which calls this handler directly.
        Subfield = TreeGridSF.ItemDataTag(index)
        If Subfield IsNot Nothing Then
            Subfield.LocationMapping = tbLocation.Text
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub tbConfidence_Validated(sender As System.Object, e As System.EventArgs) Handles tbConfidence.Validated
        'update subfield
        Dim index As Integer = TreeGridSF.ListIndex
        Dim Subfield As CscA2iAZoneLocSubfield
        ' tbConfidence is always disabled and is filled only by btnConfidence_Click, which calls
        ' this handler directly.
        Subfield = TreeGridSF.ItemDataTag(index)
        If Subfield IsNot Nothing Then
            Subfield.ConfidenceMapping = tbConfidence.Text
            RaiseEvent Modified()
        End If
    End Sub

    Private Sub gridTextMappings_ItemDblClick(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemDblClickEvent) Handles gridTextMappings.ItemDblClick
        Dim colNum As Integer = CInt(e.colNum)

        ' Double-clicking the output-path column opens the path dialog; the other columns are
        ' edited through ItemClickAgain.
        If colNum = 0 Then
            ModifyTextMapping(colNum)
        End If
    End Sub

    Private Sub gridTextMappings_Validated(sender As Object, e As EventArgs) Handles gridTextMappings.Validated
        ' The mappings are rewritten from the grid first, so the index checked below matches the
        ' grid row, since UpdateTextMappings adds the rows in grid order.
        UpdateTextMappings()

        Dim SFIndex As Integer = TreeGridSF.ListIndex
        If SFIndex <> -1 Then
            Dim Subfield As CscA2iAZoneLocSubfield = DirectCast(TreeGridSF.ItemDataTag(SFIndex), CscA2iAZoneLocSubfield)
            If Subfield IsNot Nothing Then
                Dim Index As Integer = gridTextMappings.ListIndex
                If Index >= 0 Then
                    Dim sMsg As String
                    sMsg = Subfield.TextMappingRegexValidate(Index)

                    ' A non-empty message means the selected row's regex failed validation; it is
                    ' shown as a warning and the row is kept.
                    If sMsg.Length > 0 Then
                        MessageBox.Show(Me, sMsg, modMain.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the selected subfield's whole mapping list with the current grid rows. Removal runs
    ''' from the last index down to 0 so the indices still to be removed do not shift; three
    ''' mappings are removed at 2, then 1, then 0.
    ''' </summary>
    Private Sub UpdateTextMappings()
        Dim Index As Integer = Me.TreeGridSF.ListIndex
        If Index <> -1 Then
            Dim Subfield As CscA2iAZoneLocSubfield = DirectCast(Me.TreeGridSF.ItemDataTag(Index), CscA2iAZoneLocSubfield)
            If Subfield IsNot Nothing Then
                Dim i As Integer

                If Subfield.TextMappingCount > 0 Then
                    For i = Subfield.TextMappingCount - 1 To 0 Step -1
                        Subfield.RemoveTextMapping(i)
                    Next i
                End If
                If Me.gridTextMappings.ListCount > 0 Then
                    For i = 0 To Me.gridTextMappings.ListCount - 1
                        Subfield.AddTextMapping(Me.gridTextMappings.CellText(i, 0), Me.gridTextMappings.CellText(i, 1), _
                                                Me.gridTextMappings.CellText(i, 2), Me.gridTextMappings.CellText(i, 3))
                    Next i
                End If

                RaiseEvent Modified()
            End If
        End If
    End Sub

    Private Sub gridTextMappings_SelectionChanged(sender As Object, e As EventArgs) Handles gridTextMappings.SelectionChanged
        ' Selecting a mapping only changes which buttons are enabled.
        UpdatePropertiesControls()
    End Sub

    Private Sub gridTextMappings_PostEdit(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_PostEditEvent) Handles gridTextMappings.PostEdit
        UpdatePropertiesControls()
    End Sub

    Private Sub gridTextMappings_ItemClickAgain(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_ItemClickAgainEvent) Handles gridTextMappings.ItemClickAgain
        Dim colNum As Integer

        colNum = CInt(e.colNum)
        ' Clicking an already selected row again opens an in-place editor on the prefix, match and
        ' replace columns; the path column uses the dialog instead.
        If colNum <> 0 Then
            ModifyTextMapping(colNum)
        End If
    End Sub

    Private Sub ModifyTextMapping(colNum As Integer)
        'Selected item? 
        Dim index As Integer = gridTextMappings.ListIndex
        If index <> -1 Then
            ' Acts only on a row that is both current and selected.
            If gridTextMappings.Selected(index) = True Then
                If colNum = 0 Then                            'Value column
                    Dim sOldPath As String = gridTextMappings.CellText(index, 0)
                    Dim sNewPath As String = ShowOutputPathDialog(OutputPathType.Value,
                                      gridTextMappings.ColumnText(0), sOldPath)
                    ' The dialog returns the initial path on cancel, so a cancelled or unchanged
                    ' path leaves the grid and the subfield as they were.
                    If Not sOldPath = sNewPath Then
                        gridTextMappings.CellText(index, 0) = sNewPath
                        UpdateTextMappings()
                    End If
                Else                                          'Pattern, Regular Expression Prefix , Regular Expression Match, Regular Expression Replace
                    ' Closes any open cell editor before opening one on the clicked cell.
                    gridTextMappings.EndEdit(False)
                    gridTextMappings.StartEdit(index, colNum)
                End If
            End If
        End If
    End Sub
    Private Sub gridTextMappings_KeyUpEvent(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_KeyUpEvent) Handles gridTextMappings.KeyUpEvent
        ' The Delete key reuses the button handler, but only when a mapping row is current.
        If (e.keyCode = Keys.Delete And Not (gridTextMappings.ListIndex = -1)) Then
            btnDeleteTM_Click(Me, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub btnInsert_Click(sender As System.Object, e As System.EventArgs) Handles btnInsert.Click
        AddSubfield()
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        If Me.TreeGridSF.ListIndex <> -1 Then
            If Me.TreeGridSF.Selected(Me.TreeGridSF.ListIndex) Then
                DeleteSubfield(Me.TreeGridSF.ListIndex)
            End If
        End If
    End Sub


    Private Sub btnRename_Click(sender As System.Object, e As System.EventArgs) Handles btnRename.Click
        If TreeGridSF.ListIndex >= 0 Then
            ' Closes any open editor before opening the name editor on the selected row.
            TreeGridSF.EndEdit(False)
            TreeGridSF.StartEdit(TreeGridSF.ListIndex, 0)
        End If
    End Sub

    ''' <summary>
    ''' Runs before the edit is committed, and setting e.cancel rejects the new name. The rules are
    ''' that the name is not empty, contains no dot, and is not already used by any subfield in
    ''' m_Subfields, including the non-Classic ones that are not shown.
    ''' </summary>
    Private Sub TreeGridSF_AfterEdit(sender As System.Object, e As Galtarix.Memphis.TreeGrid._IMpsTreeGridEvents_AfterEditEvent) Handles TreeGridSF.AfterEdit
        Dim colNum As Short

        colNum = CShort(e.colNum)
        Select Case colNum
            Case 0 'Name
                'Name valid ?
                If e.newString Is Nothing OrElse e.newString.Length = 0 Then
                    MsgBox(m_oResMgr.GetString("ZoneNameEmpty"), MsgBoxStyle.OkOnly, AppTitle)
                    e.cancel = True
                    Return
                End If
                ' The name of a subfield must not contain a dot
                If e.newString.Contains(".") Then
                    MessageBox.Show(m_oResMgr.GetString("SubfieldNameNoDotAllowed"), modMain.AppTitle)
                    e.cancel = True
                    Return
                End If
                ' Are changes required
                If DirectCast(TreeGridSF.ItemDataTag(e.index), ICscA2iAZoneLocSubfield).Name <> e.newString Then
                    ' Is the name unique?
                    If Me.m_Subfields.ItemExistsByName(e.newString) Then
                        MessageBox.Show(String.Format(m_oResMgr.GetString("NameExists"), e.newString), modMain.AppTitle)
                        e.cancel = True
                    End If
                End If
        End Select
    End Sub

    Private Sub TreeGridSF_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles TreeGridSF.SelectionChanged
        Dim SFIndex As Integer = TreeGridSF.ListIndex

        ' The property editors are enabled only when a mapped subfield exists and a row is
        ' selected.
        Dim enableControls As Boolean = (CountMappedSubfields() > 0 AndAlso SFIndex >= 0)
        btnDelete.Enabled = enableControls
        btnRename.Enabled = enableControls

        ' Everything is reset first, so when no subfield is selected the properties area ends up
        ' empty under its original caption.
        grbProperties.Text = m_propertiesText

        'Clearing the properties controls
        gridTextMappings.Clear()
        tbDelimiter.Text = String.Empty
        tbLocation.Text = String.Empty
        tbConfidence.Text = String.Empty

        If enableControls Then
            Dim Subfield As CscA2iAZoneLocSubfield = TreeGridSF.ItemDataTag(SFIndex)
            If Subfield IsNot Nothing Then
                grbProperties.Text = LocatorExt.PropertyDlgCaption(Subfield.Name)
                gridTextMappings.Clear()
                If Subfield.TextMappingCount > 0 Then
                    Dim i As Integer
                    Dim iIndex As Integer
                    For i = 0 To Subfield.TextMappingCount - 1
                        ' Mappings are copied in list order, so grid row i is mapping i, which
                        ' UpdateTextMappings and the regex check rely on.
                        iIndex = gridTextMappings.AddItem(Subfield.TextMappingOutputPath(i))
                        gridTextMappings.CellText(iIndex, 1) = Subfield.TextMappingRegexPrefix(i)
                        gridTextMappings.CellText(iIndex, 2) = Subfield.TextMappingRegexMatch(i)
                        gridTextMappings.CellText(iIndex, 3) = Subfield.TextMappingRegexReplace(i)
                    Next i
                    FitColumnsGridTextMappings()
                    ' Selecting the first mapping lets the delete and move buttons reflect a
                    ' current row.
                    gridTextMappings.ListIndex = 0
                End If
                tbDelimiter.Text = Subfield.Delimiter
                tbLocation.Text = Subfield.LocationMapping
                tbConfidence.Text = Subfield.ConfidenceMapping
            End If
        End If

        ' Button states are refreshed in every case, including when no subfield is selected.
        UpdatePropertiesControls()
    End Sub


    ''' <summary>
    ''' Insert, Location and Confidence need a selected subfield, while Delete and Move need a
    ''' current mapping. Move Up is enabled only after the first row and Move Down only before the
    ''' last, so with 3 rows and index 2, Up is enabled and Down is not.
    ''' </summary>
    Public Sub UpdatePropertiesControls()
        Dim index As Integer = Me.TreeGridSF.ListIndex
        Dim enableControls As Boolean = index <> -1
        Dim indexTM As Integer = Me.gridTextMappings.ListIndex
        Dim enableControlsTM As Boolean = indexTM <> -1

        Me.btnInsertTM.Enabled = enableControls
        Me.btnDeleteTM.Enabled = enableControlsTM
        Me.btnMoveUpTM.Enabled = enableControlsTM AndAlso indexTM > 0
        Me.btnMoveDownTM.Enabled = enableControlsTM AndAlso indexTM < Me.gridTextMappings.ListCount - 1

        Me.btnLocation.Enabled = enableControls
        ' The two text boxes stay disabled, so their values can change only through the path
        ' dialogs.
        Me.tbLocation.Enabled = False
        Me.btnConfidence.Enabled = enableControls
        Me.tbConfidence.Enabled = False
    End Sub

    Private Sub btnInsertTM_Click(sender As System.Object, e As System.EventArgs) Handles btnInsertTM.Click
        Dim sOldPath As String = String.Empty
        Dim sNewPath As String = ShowOutputPathDialog(OutputPathType.Value,
                                      gridTextMappings.ColumnText(0), sOldPath)
        ' Starting from an empty path, a row is added only when the dialog returns a non-empty
        ' path; a cancel returns the empty initial value and adds nothing.
        If Not sOldPath = sNewPath Then
            Dim index As Integer
            index = gridTextMappings.AddItem("")
            gridTextMappings.ListIndex = index
            gridTextMappings.Selected(index) = True
            Me.gridTextMappings.Focus()
            ' The new row holds only the path, with empty regex cells, until the user edits them.
            gridTextMappings.CellText(index, 0) = sNewPath

            UpdateTextMappings()
        End If

        UpdatePropertiesControls()

        RaiseEvent Modified()
    End Sub

    Private Sub btnDeleteTM_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteTM.Click
        Dim index As Integer
        index = gridTextMappings.ListIndex
        If index <> -1 Then
            If gridTextMappings.Selected(index) = True Then
                ' The row is removed first, then the subfield's list is rewritten from the
                ' remaining rows, and the selection moves to the same position or to the new last
                ' row.
                gridTextMappings.RemoveItem(index)
                UpdatePropertiesControls()
                UpdateTextMappings()

                If (gridTextMappings.ListCount > 0) Then
                    gridTextMappings.ListIndex = Math.Min(index, gridTextMappings.ListCount - 1)
                    gridTextMappings.Selected(Math.Min(index, gridTextMappings.ListCount - 1)) = True
                End If

                RaiseEvent Modified()
            End If
        End If
    End Sub

    Private Sub btnMoveUp_Click(sender As System.Object, e As System.EventArgs) Handles btnMoveUpTM.Click
        Dim index As Integer
        index = gridTextMappings.ListIndex
        If index <> -1 Then
            If gridTextMappings.Selected(index) = True Then
                ' Any open cell editor is closed before the four cells are read.
                gridTextMappings.EndEdit(False)
                Dim sPath As String = gridTextMappings.CellText(index, 0)
                Dim sPrefix As String = gridTextMappings.CellText(index, 1)
                Dim sMatch As String = gridTextMappings.CellText(index, 2)
                Dim sReplace As String = gridTextMappings.CellText(index, 3)
                gridTextMappings.RemoveItem(index)
                ' The grid offers no move operation, so the row is copied, removed, and
                ' re-inserted one position higher. The button is enabled only when index > 0, so
                ' index - 1 is never negative.
                index = gridTextMappings.InsertItem(index - 1, sPath)
                gridTextMappings.CellText(index, 1) = sPrefix
                gridTextMappings.CellText(index, 2) = sMatch
                gridTextMappings.CellText(index, 3) = sReplace
                gridTextMappings.ListIndex = index
                gridTextMappings.Selected(index) = True
                Me.gridTextMappings.Focus()

                UpdatePropertiesControls()
                ' Rewriting the subfield's list puts the stored mapping order in step with the new
                ' grid order.
                UpdateTextMappings()

                RaiseEvent Modified()
            End If
        End If
    End Sub

    Private Sub btnMoveDown_Click(sender As System.Object, e As System.EventArgs) Handles btnMoveDownTM.Click
        Dim index As Integer
        index = gridTextMappings.ListIndex
        If index <> -1 Then
            If gridTextMappings.Selected(index) = True Then
                ' Any open cell editor is closed before the four cells are read.
                gridTextMappings.EndEdit(False)
                Dim sPath As String = gridTextMappings.CellText(index, 0)
                Dim sPrefix As String = gridTextMappings.CellText(index, 1)
                Dim sMatch As String = gridTextMappings.CellText(index, 2)
                Dim sReplace As String = gridTextMappings.CellText(index, 3)
                gridTextMappings.RemoveItem(index)
                ' After the removal, index + 1 is the slot below the original position. Moving row
                ' 1 of 3 leaves 2 rows, and inserting at 2 makes it the last row.
                index = gridTextMappings.InsertItem(index + 1, sPath)
                gridTextMappings.CellText(index, 1) = sPrefix
                gridTextMappings.CellText(index, 2) = sMatch
                gridTextMappings.CellText(index, 3) = sReplace
                gridTextMappings.ListIndex = index
                gridTextMappings.Selected(index) = True
                Me.gridTextMappings.Focus()

                UpdatePropertiesControls()
                UpdateTextMappings()

                RaiseEvent Modified()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-checks the reader against the parent container. A disabled parent makes Me.Enabled read
    ''' False in WinForms, and in that case every Classic subfield is removed, back to front so the
    ''' remaining indices stay valid, with Modified raised for each removal.
    ''' </summary>
    Public Sub UpdateZones()
        Me.Parent.Enabled = (m_ZoneLoc.Reader = CscA2iAZoneLocReaderGaltarixZoneAnywhere)

        If Not Me.Enabled Then
            'We always have locator-only output
            For Index As Integer = m_Subfields.Count - 1 To 0 Step -1
                If m_Subfields(Index).Class = CscA2iAZoneLocSubfieldClassic Then
                    m_Subfields.Remove(Index)

                    RaiseEvent Modified()
                End If
            Next Index
        End If
        UpdateControls()

        TreeGridSF_SelectionChanged(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Run after the rows are refilled, so each column fits its contents plus 25 pixels, and the
    ''' scroll extent is the sum of the four widths.
    ''' </summary>
    Private Sub FitColumnsGridTextMappings()
        gridTextMappings.ColumnWidth(0) = gridTextMappings.CalcOptimalColumnWidth(0) + 25
        gridTextMappings.ColumnWidth(1) = gridTextMappings.CalcOptimalColumnWidth(1) + 25
        gridTextMappings.ColumnWidth(2) = gridTextMappings.CalcOptimalColumnWidth(2) + 25
        gridTextMappings.ColumnWidth(3) = gridTextMappings.CalcOptimalColumnWidth(3) + 25

        'scrollbar stuff
        Dim lExt As Integer = 0, i As Integer
        For i = 0 To gridTextMappings.Columns - 1
            lExt = lExt + gridTextMappings.ColumnWidth(i)
        Next
        gridTextMappings.HorizontalExtent = lExt
    End Sub

    Private Sub btnLocation_Click(sender As System.Object, e As System.EventArgs) Handles btnLocation.Click
        ' The dialog returns the old text on cancel, so the Validated handler then stores the
        ' unchanged value.
        tbLocation.Text = ShowOutputPathDialog(OutputPathType.Location, lbLocation.Text, tbLocation.Text)
        tbLocation_Validated(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Opens the output-path dialog for the selected subfield, labelled with the caller's text
    ''' without colons or ampersands ("&amp;Location:" becomes "Location"). It returns the edited
    ''' path on OK and initialValue otherwise, so callers detect a cancel by comparing the two.
    ''' </summary>
    Private Function ShowOutputPathDialog(ByVal pathType As OutputPathType, ByVal label As String, ByVal initialValue As String) As String
        Dim index As Integer = TreeGridSF.ListIndex
        Dim Subfield As ICscA2iAZoneLocSubfield = DirectCast(TreeGridSF.ItemDataTag(index), CscA2iAZoneLocSubfield)

        Using dlgOutputPath As New dlgOutputPath()
            dlgOutputPath.SubfieldName = Subfield.Name
            dlgOutputPath.PathType = pathType
            dlgOutputPath.Label = label.Replace(":", "").Replace("&", "")
            dlgOutputPath.OutputPath = initialValue

            ' Help requests from the dialog are passed on to this control's host as ShowHelp.
            AddHandler dlgOutputPath.ShowHelp, AddressOf OnShowHelp
            Dim result As DialogResult = dlgOutputPath.ShowDialog(Me)
            AddHandler dlgOutputPath.ShowHelp, AddressOf OnShowHelp

            If result = Windows.Forms.DialogResult.OK Then
                Return dlgOutputPath.OutputPath
            End If

            Return initialValue
        End Using
    End Function

    ''' <summary>
    ''' Passes the dialog's help topic unchanged to the host.
    ''' </summary>
    Private Sub OnShowHelp(ByVal topicId As Integer)
        RaiseEvent ShowHelp(topicId)
    End Sub

    Private Sub btnConfidence_Click(sender As System.Object, e As System.EventArgs) Handles btnConfidence.Click
        ' Works like btnLocation_Click, storing the chosen path as the subfield's
        ' ConfidenceMapping.
        tbConfidence.Text = ShowOutputPathDialog(OutputPathType.Confidence, lbConfidence.Text, tbConfidence.Text)
        tbConfidence_Validated(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Raised after each change to locator data made in this control.
    ''' </summary>
    Event Modified() Implements ILocZoneControl.Modified
    ''' <summary>
    ''' Raised only when a subfield is renamed through the grid.
    ''' </summary>
    Public Event SubfieldChanged(ByVal OldName As String, ByVal NewName As String)
    Public Event ShowHelp(ByVal topicId As Integer) Implements ILocZoneControl.ShowHelp
End Class
