' Shows a modal editor that maps each destination field of a lookup mapping to one of its
' configured sources and sets the immediate-search options. Execute assigns the mapping, shows the
' form, and saves only when the dialog ends with OK. On load, SetUi fills a grid data source from
' the mapping's destinations and existing mappings. The grid and checkbox handlers keep the flag
' columns consistent and record edits in _changed. Ok rebuilds the mapping collection from the
' grid rows. Column enabling depends on the connection type, the immediate-search checkbox and the
' selected search mode.
Imports Infragistics.Win
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common.DbLookup

Public Class dlgFieldsEditor

#Region " Private Members"

  ''' <summary>
  ''' Starts True so that handlers raised while SetUi fills controls do not count as user edits; the
  ''' Load handler clears it once SetUi returns.
  ''' </summary>
  Private _loading As Boolean = True

  ' tracks changes to be saved
  Private _changed As Boolean = False

  ' defines the help contexts for the dialog
  Private Const CONTEXTID As Integer = 3007
  Private Const EXTENDED_CONTEXTID As Integer = 3222

  'Defines some constants for the values grid columns.
  Private Const COL_DESTINATION_FIELD As Integer = 0
  Private Const COL_SOURCE As Integer = 1
  Private Const COL_IMMEDIATE_SEARCH As Integer = 2
  Private Const COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS As Integer = 3
#End Region

#Region " Public Functions "

  ''' <summary>
  ''' Displays the dlgFieldsEditor
  ''' </summary>
  ''' <param name="inputObject">Data mapping</param>
  Public Shared Function Execute(ByRef inputObject As Mapping) As Boolean
    ' Returns True only when the dialog closed with OK, which happens only when Ok ran, that is,
    ' when something changed.
    Dim retValue As Boolean
    Dim dlg As New dlgFieldsEditor()

    dlg.MappingObject = inputObject
    retValue = dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK
    If retValue Then
      Dim tmpObject As Mapping = dlg.MappingObject
      dlg.MappingObject = Nothing
      dlg.MappingObject = tmpObject

      'For direct changes (if users change a mapping field) the existing mapping will be deleted and the new one will be added , so get reference is not good, the assingment is required.
      dlg.MappingObject.Save()
    End If

    ' Closing a form shown with ShowDialog does not dispose it, so it is disposed here after the
    ' mapping has been read back and saved.
    dlg.Dispose()

    Return retValue
  End Function

  Public Property MappingObject() As Mapping

#End Region

#Region " Control Events "

  ''' <summary>
  ''' SetUi must run while _loading is still True; otherwise the CheckedChanged events it raises
  ''' would set _changed.
  ''' </summary>
  Private Sub dlgFieldsEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    SetUi()
    _loading = False
  End Sub

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    ' Compares the checkbox with the stored value directly, so a checkbox change counts as an edit
    ' even if _changed was not set.
    If MappingObject.ExecuteImmediateSearch <> chkImmediateSearch.Checked Then
      _changed = True
    End If

    ' Pressing OK with no edits goes through Cancel, so Execute returns False and nothing is
    ' saved.
    If _changed Then
      Ok()
    Else
      Cancel()
    End If

  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Cancel()
  End Sub

  Private Sub Ok()

    DialogResult = Windows.Forms.DialogResult.OK

    ' Transform the UltraDisplaySet to the MappingObject using the business object.
    MappingObject.Mappings.Clear()

    Dim destination As String
    Dim addToDictionary As Boolean
    Dim row As UltraWinDataSource.UltraDataRow
    Dim source As String
    Dim initialColumnForSearchAllColumns As Boolean
    Dim currentMapping As Galtarix.Mailroom.Common.DbLookup.Mapping

    For Each row In Me.udsMapping.Rows
      destination = row.GetCellValue(COL_DESTINATION_FIELD).ToString()
      source = row.GetCellValue(COL_SOURCE).ToString()
      addToDictionary = False
      ' TryParse on the cell text yields False for blank or DBNull cells; a boxed True becomes
      ' "True" and parses as True.
      Boolean.TryParse(row.GetCellValue(COL_IMMEDIATE_SEARCH).ToString(), addToDictionary)

      ' Rows without a source are skipped entirely, including their flag columns.
      If (Not (source = String.Empty)) Then
        currentMapping = New Galtarix.Mailroom.Common.DbLookup.Mapping
        currentMapping.Source = source
        currentMapping.EnabledForImmediateSearch = addToDictionary
        currentMapping.Destination.Init(destination)

        ' Destinations are unique because every grid row came from one key of Destinations, so Add
        ' does not meet a duplicate key.
        MappingObject.Mappings.Add(destination, currentMapping)

        initialColumnForSearchAllColumns = False
        Boolean.TryParse(row.GetCellValue(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS).ToString(), initialColumnForSearchAllColumns)

        ' CellChange keeps at most one row flagged. If no row is flagged,
        ' InitialColumnForSearchAllColumns keeps whatever value it had before.
        If (initialColumnForSearchAllColumns) Then
          MappingObject.InitialColumnForSearchAllColumns = destination
        End If
      End If
    Next

    MappingObject.ExecuteImmediateSearch = chkImmediateSearch.Checked
    ' Any state other than search-by-cell is stored as search-all-columns.
    MappingObject.DialogSearchMode = If(rbtnSearchByCell.Checked, CscValidationButtonSearchMode.ValidationButtonSearchModeSearchRow, CscValidationButtonSearchMode.ValidationButtonSearchModeSearchAllColumns)

    Me.Close()
  End Sub

  Private Sub Cancel()
    DialogResult = Windows.Forms.DialogResult.Cancel

    Me.Close()
  End Sub

  ''' <summary>
  ''' Builds the dialog from MappingObject: tooltips first, then either the no-fields message or one
  ''' grid row per destination, then the search mode and checkbox state.
  ''' </summary>
  Private Sub SetUi()
    'Tooltips used.
    If MappingObject.DbLookupConnectionType = CscDBLookupConnectionType.DBLookupRelationalDB Then
      UltraToolTipManager1.SetUltraToolTip(chkImmediateSearch, New UltraWinToolTip.UltraToolTipInfo(My.Resources.dlgFieldsEditor_lng.ImmediateSearch_tooltip_relational, Infragistics.Win.ToolTipImage.Default, String.Empty, Infragistics.Win.DefaultableBoolean.[True]))
    Else
      UltraToolTipManager1.SetUltraToolTip(chkImmediateSearch, New UltraWinToolTip.UltraToolTipInfo(My.Resources.dlgFieldsEditor_lng.ImmediateSearch_tooltip_fuzzy, Infragistics.Win.ToolTipImage.Default, String.Empty, Infragistics.Win.DefaultableBoolean.[True]))
    End If

    UltraToolTipManager1.SetUltraToolTip(rbtnSearchByCell, New UltraWinToolTip.UltraToolTipInfo(My.Resources.dlgFieldsEditor_lng.SearchByCell_tooltip, Infragistics.Win.ToolTipImage.Default, String.Empty, Infragistics.Win.DefaultableBoolean.[True]))
    UltraToolTipManager1.SetUltraToolTip(rbtnSearchAllColumns, New UltraWinToolTip.UltraToolTipInfo(My.Resources.dlgFieldsEditor_lng.SearchAllColumns_tooltip, Infragistics.Win.ToolTipImage.Default, String.Empty, Infragistics.Win.DefaultableBoolean.[True]))

    ' With no destinations, only the message stays visible and the method returns early, so the
    ' search-mode radio buttons are never set.
    If MappingObject.Destinations.Count = 0 Then
      ulbNoFields.Visible = True
      MappingGrid.Visible = False
      chkImmediateSearch.Checked = False
      chkImmediateSearch.Visible = False
      ugbImmediateSearch.Visible = False
      Return
    End If

    ulbNoFields.Visible = False
    MappingGrid.Visible = True

    InitMappingSourcesComboBox()

    Dim initialColumnForSearchAllColumnsSet As Boolean = False

    'Setup destinations mapping grid.
    For Each fld As String In MappingObject.Destinations.Keys
      ' Bounds 0 to 3, so this holds four elements, one for each column constant.
      Dim rowData(3) As Object
      rowData(COL_DESTINATION_FIELD) = fld 'Destination
      If MappingObject.Mappings.ContainsKey(fld) Then
        Try
          ' A stored source keeps its row only if it is still in Sources. For example, field A
          ' mapped to a source that is no longer listed gets a blank row, and Ok then drops that
          ' mapping.
          If Array.IndexOf(MappingObject.Sources, MappingObject.Mappings(fld).Source) <> -1 Then
            rowData(COL_SOURCE) = MappingObject.Mappings(fld).Source
            rowData(COL_IMMEDIATE_SEARCH) = MappingObject.Mappings(fld).EnabledForImmediateSearch
            'BUG#3437 - Only one field can be used for validation search. 
            If Not initialColumnForSearchAllColumnsSet AndAlso fld = MappingObject.InitialColumnForSearchAllColumns Then
              initialColumnForSearchAllColumnsSet = True
              rowData(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS) = True
            End If
          Else
            'Mapped input source was not configured any more.
            rowData(COL_SOURCE) = String.Empty
            rowData(COL_IMMEDIATE_SEARCH) = False
            rowData(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS) = False
          End If
        Catch
          rowData(COL_SOURCE) = String.Empty
          rowData(COL_IMMEDIATE_SEARCH) = False
          rowData(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS) = False
        End Try
      Else
        rowData(COL_SOURCE) = String.Empty
        rowData(COL_IMMEDIATE_SEARCH) = False
        rowData(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS) = False
      End If

      Me.udsMapping.Rows.Add(rowData)
    Next

    ' Setting a radio button raises its CheckedChanged handler, which updates the column states;
    ' _loading is still True, so this is not counted as an edit.
    If (MappingObject.DialogSearchMode = CscValidationButtonSearchMode.ValidationButtonSearchModeSearchAllColumns) Then
      rbtnSearchAllColumns.Checked = True
    Else
      rbtnSearchByCell.Checked = True
    End If

    ' Assigning an unchanged Checked value raises no event, so the handler is called directly to
    ' apply the column enable states.
    If (chkImmediateSearch.Checked <> MappingObject.ExecuteImmediateSearch) Then
      chkImmediateSearch.Checked = MappingObject.ExecuteImmediateSearch
    Else
      'Updates the grid for no reason check for events at beginig of the load process prevents it from beeing executed.
      chkImmediateSearch_CheckedChanged(chkImmediateSearch, New EventArgs())
    End If

    'BUG#3276
    MappingGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
  End Sub

#End Region

  Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    InternalShowHelp()
  End Sub

  ''' <summary>
  ''' It does not allow multi column sort on the mapping grid. It just shows the first (and single) column sorted and cancels the sort event for other columns.
  ''' </summary>
  Private Sub MappingGrid_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles MappingGrid.BeforeSortChange
    ' Sorting is allowed on a single column keyed "Column 0"; multi-column sorts and sorts on any
    ' other column are cancelled.
    If e.SortedColumns.Count > 1 Then
      e.Cancel = True
    ElseIf e.SortedColumns(0).Key <> "Column 0" Then
      e.Cancel = True
    End If
  End Sub

  ''' <summary>
  ''' Marks mapped fields bold in the grid
  ''' </summary>
  Private Sub MappingGrid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles MappingGrid.InitializeRow
    Dim field As String = e.Row.Cells(COL_DESTINATION_FIELD).Value.ToString()
    ' Destinations maps each field name to a Boolean, and only names whose value is True are shown
    ' in bold. An unknown name throws here.
    If MappingObject.Destinations(field) Then e.Row.Cells(COL_DESTINATION_FIELD).Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
  End Sub

  Private Sub MappingGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MappingGrid.InitializeLayout
    Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
    band.Columns(COL_DESTINATION_FIELD).Header.Caption = My.Resources.dlgFieldsEditor_lng.Destination
    band.Columns(COL_DESTINATION_FIELD).Header.ToolTipText = My.Resources.dlgFieldsEditor_lng.Destination_tooltip
    band.Columns(COL_SOURCE).Header.Caption = My.Resources.dlgFieldsEditor_lng.Source
    band.Columns(COL_SOURCE).Header.ToolTipText = My.Resources.dlgFieldsEditor_lng.Source_tooltip
    band.Columns(COL_IMMEDIATE_SEARCH).Header.Caption = My.Resources.dlgFieldsEditor_lng.InitQuery
    band.Columns(COL_IMMEDIATE_SEARCH).Header.ToolTipText = My.Resources.dlgFieldsEditor_lng.InitQuery_tooltip
    band.Columns(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS).Header.Caption = My.Resources.dlgFieldsEditor_lng.InitQueryForAllColumn
    band.Columns(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS).Header.ToolTipText = My.Resources.dlgFieldsEditor_lng.InitQueryForAllColumn_tooltip
    ' The destination column cannot be edited. The source column edits through cmbSources as a
    ' drop-down list, so only listed sources or the blank entry can be chosen.
    band.Columns(COL_DESTINATION_FIELD).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
    band.Columns(COL_SOURCE).EditorComponent = cmbSources
    band.Columns(COL_SOURCE).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
    band.Columns(COL_SOURCE).ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
    ' Without immediate search, both flag columns and the option group are hidden and the checkbox
    ' is cleared.
    If Not (MappingObject.ShowImmediateSearch) Then
      band.Columns(COL_IMMEDIATE_SEARCH).Hidden = True
      band.Columns(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS).Hidden = True
      chkImmediateSearch.Checked = False
      ugbImmediateSearch.Visible = False
    Else
      band.Columns(COL_IMMEDIATE_SEARCH).Hidden = False
      ' The all-columns flag column and the search-mode controls appear only for relational
      ' connections.
      band.Columns(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS).Hidden = Not (MappingObject.DbLookupConnectionType = CscDBLookupConnectionType.DBLookupRelationalDB)
      ugbImmediateSearch.Visible = True
      Dim isRelationalDB As Boolean = MappingObject.DbLookupConnectionType = CscDBLookupConnectionType.DBLookupRelationalDB
      lblSearchMode.Visible = isRelationalDB
      rbtnSearchAllColumns.Visible = isRelationalDB
      rbtnSearchByCell.Visible = isRelationalDB
    End If

  End Sub

  Private Sub MappingGrid_BeforeCellListDropDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles MappingGrid.BeforeCellListDropDown
    ' Before the list opens, the cell's displayed text is written back into its value. If the text
    ' is blank but a value is present, that value is kept.
    Dim source As String = e.Cell.Text
    If source = "" AndAlso e.Cell.Value IsNot DBNull.Value Then
      source = CStr(e.Cell.Value)
    End If

    e.Cell.Value = source
  End Sub

  Private Sub MappingGrid_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles MappingGrid.CellChange

    If Not (_loading) Then _changed = True

    ' Clearing a source also clears that row's immediate-search flag in the data source. ListIndex
    ' links the grid row to its data row.
    If (e.Cell.Column.Index = COL_SOURCE) Then
      'Since immediate search is selected by default if user clears de Source of the mapping then immediate search field should be cleared too.
      If e.Cell.Text.ToString = String.Empty Then
        udsMapping.Rows(e.Cell.Row.ListIndex).Item(COL_IMMEDIATE_SEARCH) = False
      End If
    ElseIf (e.Cell.Column.Index = COL_IMMEDIATE_SEARCH) Then
      ' A flag cannot be set without a source: a message is shown and the cell is reset.
      If (e.Cell.Row.Cells(COL_SOURCE).Value.ToString = String.Empty) Then
        MessageBox.Show(My.Resources.dlgFieldsEditor_lng.Invalid_Initial_search, modMain.m_sMsgBoxTitle)
        e.Cell.Value = False
      ElseIf (CBool(e.Cell.Text) AndAlso Not CanBeMapped(e.Cell.Row.Cells(COL_DESTINATION_FIELD).Value.ToString)) Then
        e.Cell.Value = False
      End If
    ElseIf (e.Cell.Column.Index = COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS And CBool(e.Cell.Text)) Then
      If (String.IsNullOrEmpty(e.Cell.Row.Cells(COL_SOURCE).Value.ToString)) Then
        MessageBox.Show(My.Resources.dlgFieldsEditor_lng.Missing_Mapping, modMain.m_sMsgBoxTitle)
        e.Cell.Value = False
      Else
        Dim row As UltraWinDataSource.UltraDataRow

        For Each row In udsMapping.Rows
          row.Item(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS) = False
        Next
        e.Cell.Value = True
      End If
    End If

  End Sub

  Private Sub chkImmediateSearch_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkImmediateSearch.CheckedChanged
    If Not (_loading) Then
      _changed = True
    End If

    ' Checking the box defers to UpdateImmediateSearchColumns; unchecking always locks both flag
    ' columns.
    If (chkImmediateSearch.Checked) Then
      UpdateImmediateSearchColumns()
    Else
      DisableColumn(COL_IMMEDIATE_SEARCH)
      DisableColumn(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS)
    End If
  End Sub

  ''' <summary>
  ''' The grid column activation and the data source ReadOnly setting are changed together so that
  ''' the column becomes editable at both levels.
  ''' </summary>
  Private Sub EnableColumn(ByVal columnIndex As Integer)
    MappingGrid.DisplayLayout.Bands(0).Columns(columnIndex).CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
    udsMapping.Band.Columns(columnIndex).ReadOnly = Infragistics.Win.DefaultableBoolean.[False]
  End Sub

  Private Sub DisableColumn(ByVal columnIndex As Integer)
    MappingGrid.DisplayLayout.Bands(0).Columns(columnIndex).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
    udsMapping.Band.Columns(columnIndex).ReadOnly = Infragistics.Win.DefaultableBoolean.[True]
  End Sub

  ''' <summary>
  ''' Returns False only when the field's Destinations value is False and the user answers No.
  ''' True-valued fields pass without a prompt.
  ''' </summary>
  Private Function CanBeMapped(ByVal fieldName As String) As Boolean
    If (Not (MappingObject.Destinations(fieldName))) Then
      If MessageBox.Show(My.Resources.dlgFieldsEditor_lng.Invalid_Initial_search_1, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
        Return False
      End If
    End If
    Return True
  End Function

  Private Sub InternalShowHelp()
    ' The extended help context is used whenever the immediate-search options are shown.
    If MappingObject.ShowImmediateSearch Then
      Galtarix.Shared.modHelp.ShowWebHelp(Me.EXTENDED_CONTEXTID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(modMain._oem.RegSection), "HelpRootPath", modMain.m_sMsgBoxTitle)
    Else
      ' show the dialog help
      Galtarix.Shared.modHelp.ShowWebHelp(Me.CONTEXTID, "ProjectBuilder", Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(modMain._oem.RegSection), "HelpRootPath", modMain.m_sMsgBoxTitle)
    End If
  End Sub

  ''' <summary>
  ''' Inits MappingSources combobox.
  ''' </summary>
  Private Sub InitMappingSourcesComboBox()
    ' The blank first entry lets the user clear a mapping, and Ok treats a blank source as
    ' unmapped. With no sources, only the blank entry is listed.
    cmbSources.Items.Clear()
    'Adds emtpy current option.
    cmbSources.Items.Add("", "")
    If MappingObject.Sources.Length > 0 Then
      Dim index As Integer
      For index = 0 To MappingObject.Sources.Length - 1
        cmbSources.Items.Add(MappingObject.Sources(index), MappingObject.Sources(index))
      Next
    End If
  End Sub

  ''' <summary>
  ''' Catches the F1 shortcut to open the help
  ''' </summary>
  Private Sub dlgFieldsEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.F1 Then
      InternalShowHelp()
    End If
  End Sub

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  ''' <summary>
  ''' Runs for both buttons, for the one being unchecked and for the one being checked. The column
  ''' update happens before the early return, so it runs in both cases.
  ''' </summary>
  Private Sub rbtnImmediateSearch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnSearchByCell.CheckedChanged, rbtnSearchAllColumns.CheckedChanged
    If Not (_loading) Then
      _changed = True
    End If
    UpdateImmediateSearchColumns()
    Dim selectedButton As RadioButton = DirectCast(sender, RadioButton)

    If Not selectedButton.Checked Then
      Return
    End If

    ' Clears the other button explicitly, so exactly one mode stays selected whichever button
    ' raised the event.
    If sender Is rbtnSearchByCell Then
      rbtnSearchAllColumns.Checked = False
    Else
      rbtnSearchByCell.Checked = False
    End If
  End Sub

  ''' <summary>
  ''' For non-relational connections, only the immediate-search column is enabled, whatever the
  ''' checkbox says; its all-columns column stays hidden by the layout handler. For relational
  ''' connections, a cleared checkbox locks both columns. Otherwise, search-by-cell unlocks the
  ''' per-field column and search-all-columns unlocks only the all-columns column.
  ''' </summary>
  Private Sub UpdateImmediateSearchColumns()
    If MappingObject.DbLookupConnectionType <> CscDBLookupConnectionType.DBLookupRelationalDB Then
      EnableColumn(COL_IMMEDIATE_SEARCH)
    Else
      If chkImmediateSearch.Checked Then
        If rbtnSearchByCell.Checked Then
          EnableColumn(COL_IMMEDIATE_SEARCH)
          DisableColumn(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS)
        Else
          DisableColumn(COL_IMMEDIATE_SEARCH)
          EnableColumn(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS)
        End If
      Else
        DisableColumn(COL_IMMEDIATE_SEARCH)
        DisableColumn(COL_IMMEDIATE_SEARCH_FOR_ALL_COLUMNS)
      End If
    End If
  End Sub
End Class
