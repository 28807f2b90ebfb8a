' Persists the column layout of the batch open list view in the registry and rebuilds it on load.
' The constructor fixes fourteen default columns with width, alignment and type. These serve both
' as the fallback layout and as the set of allowed column names. Save writes two comma-separated
' strings, one of names and one of widths, each ordered by the list view's DisplayIndex. Load
' splits them, pads the widths to match the names, pairs them by position, appends missing
' defaults, drops unknown names and restores type and alignment from the defaults.
Imports Galtarix.Transformation.Shared.Registry

''' <summary>
'''     Class holds column settings for the Open Batch Window
''' </summary>
Public Class BatchOpenWindowColumnSettings
    ''' <summary>
    ''' Width used for a padded entry and for a name that has no matching default column in
    ''' PadColumnWidths.
    ''' </summary>
    Private Const DEFAULT_WIDTH As Integer = 100
    ''' <summary>
    '''     The used registry accessor
    ''' </summary>
    Private ReadOnly _registryAccessor As IRegistryAccessor
    ''' <summary>
    '''     Registry root to be used
    ''' </summary>
    Private ReadOnly _regRoot As String

    Private Const REGISTRY_KEY_WIDTHS As String = "ColumnWidths"
    Private Const REGISTRY_KEY_DISPLAYORDER As String = "DisplayStringIndex"
    Private Const SEPARATOR As Char = ","c
    ''' <summary>
    ''' The order of this list is the default display order. It is also the only source of column
    ''' type and alignment, and Load keeps only names found here.
    ''' </summary>
    Private ReadOnly _defaultColumns As List(Of ColumnDefinitionDto)

    Public Sub New(registryAccessor As IRegistryAccessor, regRoot As String)

        ' define columns
        Dim columns = New List(Of ColumnDefinitionDto)
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.TheColName.ToString, 150, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeText))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColBatchClass.ToString, 100, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeText))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColDate.ToString, 150, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeDate))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColStatus.ToString, 70, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeText))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColPriority.ToString, 50, HorizontalAlignment.Right,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeNumber))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColQueue.ToString, 100, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeText))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColErrorStatus.ToString, 30, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeText))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColStationID.ToString, 100, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeText))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColExternalBatchID.ToString, 50,
                                            HorizontalAlignment.Right,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeNumber))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColScanStationID.ToString, 100, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeText))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColScanUser.ToString, 100, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeText))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColBatchField.ToString, 100, HorizontalAlignment.Left,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeText))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColDocumentCount.ToString, 90, HorizontalAlignment.Right,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeNumber))
        columns.Add(New ColumnDefinitionDto(BatchColumnNames.ColPageCount.ToString, 120, HorizontalAlignment.Right,
                                            ColumnDefinitionDto.ListColumnType.ColumnTypeNumber))
        _defaultColumns = columns
        _registryAccessor = registryAccessor
        _regRoot = regRoot
    End Sub

    Friend ReadOnly Property DefaultColumns As IList(Of ColumnDefinitionDto)
        Get
            Return _defaultColumns
        End Get
    End Property

    ''' <summary>
    '''     Loads saved setting for the batch open window or a default setting
    ''' </summary>
    ''' <returns>List of columns</returns>
    Public Function Load() As IList(Of ColumnDefinitionDto)
        ' load both widths and order 
        Dim displayStringSetting = _registryAccessor.GetValue(_regRoot, REGISTRY_KEY_DISPLAYORDER, "")
        ' RemoveEmptyEntries makes a missing or empty setting yield an empty list, so Load then
        ' falls back to the defaults alone.
        Dim sortedColumnNames As IList(Of String) =
                displayStringSetting.Split({SEPARATOR}, StringSplitOptions.RemoveEmptyEntries)

        Dim savedWidths = _registryAccessor.GetValue(_regRoot, REGISTRY_KEY_WIDTHS, "")
        ' Convert.ToInt32 throws a FormatException on any saved entry that is not an integer, and
        ' Load does not catch it.
        Dim sortedColumnWidths As IList(Of Integer) =
                savedWidths.Split({SEPARATOR}, StringSplitOptions.RemoveEmptyEntries) _
                           .Select(Function(s) Convert.ToInt32(s)).ToList

        ' pad & add up any missing width or new columns
        sortedColumnWidths = PadColumnWidths(sortedColumnWidths, sortedColumnNames)

        ' merge names and widths
        Dim sortedColumns As IList(Of ColumnDefinitionDto) = sortedColumnNames.Zip(sortedColumnWidths,
                                                  Function(n, w) _
                                                  New ColumnDefinitionDto(n, w)).
                                Union(_defaultColumns, New NameComparer).ToList

        ' Zip has paired names and widths by position, stopping at the shorter list. Union with
        ' NameComparer kept the saved entries first and appended each default column whose name
        ' was missing. For example, saved names "ColDate,TheColName" with widths "200,120" give
        ' ColDate 200, TheColName 120, then ColBatchClass 100, ColStatus 70 and the rest in
        ' default order. This step removes names with no default, such as ColEmpty.
        EliminateUndefinedColumns(sortedColumns)
        ' This must run after the elimination step, because First throws for a name with no
        ' default. Saved entries carry only name and width, so type and alignment are copied from
        ' the matching default.
        AddColumnFormatting(sortedColumns)

        Return sortedColumns
    End Function

    ''' <summary>
    ''' ByRef is needed because the filtered list is a new object assigned back to the caller's
    ''' variable. Names are compared with case-sensitive String.Equals.
    ''' </summary>
    Private Sub EliminateUndefinedColumns(ByRef sortedColumns As IList(Of ColumnDefinitionDto))
        sortedColumns = sortedColumns.Where(Function(leftDto) _defaultColumns.Any(Function(dto) dto.Name.Equals(leftDto.Name))).ToList
    End Sub

    Private Sub AddColumnFormatting(sortedColumns As IList(Of ColumnDefinitionDto))
        For Each column As ColumnDefinitionDto In sortedColumns
            Dim defaultColumn = _defaultColumns.First(Function(dto) dto.Name.Equals(column.Name))
            column.ColumnType = defaultColumn.ColumnType
            column.Alignment = defaultColumn.Alignment
        Next
    End Sub

    ''' <summary>
    ''' Writes go through the accessor passed to the constructor, the same one Load reads from.
    ''' </summary>
    Public Sub Save(listView As ListView)
        ' save column reorder
        SaveColumnReorderSetting(listView)

        ' save width
        SaveDisplayStringSetting(listView)
    End Sub

    ''' <summary>
    ''' Keys on DisplayIndex so widths are written in on-screen order rather than Columns collection
    ''' order; Add throws if two columns share a DisplayIndex. The result goes to the ColumnWidths
    ''' value. For example, widths 150 and 70 shown in that order give "150,70".
    ''' </summary>
    Private Sub SaveDisplayStringSetting(listView As ListView)
        Dim sortedColumns = New SortedDictionary(Of Integer, String)
        For i = 0 To listView.Columns.Count - 1
            sortedColumns.Add(listView.Columns(i).DisplayIndex, listView.Columns(i).Width.ToString)
        Next

        Dim displayString = String.Empty
        For Each pair In sortedColumns
            displayString &= pair.Value & SEPARATOR
        Next
        ' Cuts the trailing separator. This expects at least one column, since an empty string
        ' would give Substring a negative length.
        displayString = displayString.Substring(0, displayString.Length - 1)

        _registryAccessor.SetValue(_regRoot, REGISTRY_KEY_WIDTHS, displayString)
    End Sub

    ''' <summary>
    ''' Writes the column Name values, not header text, in display order to the DisplayStringIndex
    ''' value. Load matches these against the default names, so list view columns must be named
    ''' after BatchColumnNames members to survive a reload.
    ''' </summary>
    Private Sub SaveColumnReorderSetting(listView As ListView)
        Dim sortedColumns = New SortedDictionary(Of Integer, String)
        For i = 0 To listView.Columns.Count - 1
            sortedColumns.Add(listView.Columns(i).DisplayIndex, listView.Columns(i).Name)
        Next

        Dim displayString = String.Empty
        For Each pair In sortedColumns
            displayString &= pair.Value & SEPARATOR
        Next
        displayString = displayString.Substring(0, displayString.Length - 1)

        _registryAccessor.SetValue(_regRoot, REGISTRY_KEY_DISPLAYORDER, displayString)
    End Sub

    ''' <summary>
    '''     Compares a target list of widths with the list of column names. Adds width
    '''     if a column is added in later versions of the application.
    ''' </summary>
    ''' <param name="sortedColumnWidths">The target considered</param>
    ''' <param name="sortedColumnNames">List of column names</param>
    ''' <returns>Updated list of column widths</returns>
    Private Function PadColumnWidths(ByVal sortedColumnWidths As IList(Of Integer),
                                     ByVal sortedColumnNames As IList(Of String)) As IList(Of Integer)
        ' Only names beyond the saved width count get a width here. Any extra saved widths are
        ' left alone and are later discarded by Zip.
        Dim totalColumnCount = sortedColumnNames.Count
        Dim savedColumnCount = sortedColumnWidths.Count
        For i As Integer = savedColumnCount To totalColumnCount - 1
            Dim name = sortedColumnNames(i)
            ' skip ColEmpty
            If name = "ColEmpty" Then
                Continue For
            End If

            ' Enum.Parse throws ArgumentException for a saved name that is not a BatchColumnNames
            ' member.
            Dim theId As Integer = CType([Enum].Parse(GetType(BatchColumnNames), name),
                                                  BatchColumnNames)

            If _defaultColumns.Any(Function(dto) dto.Name = CType(theId, BatchColumnNames).ToString) Then
                ' Takes the width from _defaultColumns, using the enum's numeric value as the list
                ' index.
                sortedColumnWidths.Add(_defaultColumns(theId).Width)
            Else
                sortedColumnWidths.Add(DEFAULT_WIDTH)
            End If
        Next

        ' Example: names "ColDate,ColEmpty,ColQueue" with saved widths "120". At i=1 ColEmpty is
        ' skipped, and at i=2 ColQueue adds one width, giving two entries. One DEFAULT_WIDTH is
        ' then appended, for a total of three.
        Return sortedColumnWidths.Concat(Enumerable.Repeat(DEFAULT_WIDTH,
                                                           Math.Max(totalColumnCount - sortedColumnWidths.Count,
                                                                    0))).ToList()
    End Function

    ''' <summary>
    ''' Makes Union treat two columns as the same when their Name strings match exactly, ignoring
    ''' width and formatting; a Nothing name hashes to 0.
    ''' </summary>
    Private Class NameComparer
        Inherits EqualityComparer(Of ColumnDefinitionDto)

        Public Overrides Function Equals(x As ColumnDefinitionDto,
                                         y As ColumnDefinitionDto) As Boolean
            Return x.Name.Equals(y.Name)
        End Function

        Public Overrides Function GetHashCode(obj As ColumnDefinitionDto) As Integer
            If obj.Name Is Nothing Then
                Return 0
            Else
                Return obj.Name.GetHashCode()
            End If
        End Function
    End Class
End Class
