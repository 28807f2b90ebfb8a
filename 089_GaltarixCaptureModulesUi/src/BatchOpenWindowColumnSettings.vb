' Stores the display order and widths of a list view's columns in the registry and rebuilds column
' definitions from them. Save writes two comma-separated values, one of column names and one of
' widths, both in display-index order, so Load can pair the nth name with the nth width. Load pads
' missing widths and drops names that match no default column. It copies each remaining column's
' metadata from the defaults with the stored width, then appends any default column not yet
' listed.
Imports Galtarix.Capture.Backend.Batch
Imports Galtarix.Capture.Backend.Interfaces
Imports System.Windows.Forms
Imports Galtarix.Transformation.Shared.Registry

Public Class BatchOpenWindowColumnSettings
   Private Const DEFAULT_WIDTH As Integer = 100
   Private ReadOnly _registryAccessor As IRegistryAccessor
   Private ReadOnly _regRoot As String
   Private Const REGISTRY_KEY_WIDTHS As String = "ColumnWidths"
   Private Const REGISTRY_KEY_DISPLAYORDER As String = "DisplayStringIndex"
   Private Const SEPARATOR As Char = ","c

   Public Sub New(registryAccessor As IRegistryAccessor, regRoot As String)
      _registryAccessor = registryAccessor
      _regRoot = regRoot
   End Sub

   Public Function Load() As IList(Of ColumnDefinitionDto)
      ' Empty entries are removed, so a missing registry value gives an empty list and Load
      ' returns just the default columns.
      Dim displayStringIdxList As IList(Of String) = _registryAccessor.GetValue(_regRoot, REGISTRY_KEY_DISPLAYORDER, "").Split(New Char() {SEPARATOR}, StringSplitOptions.RemoveEmptyEntries)
      Dim widthList As IList(Of String) = _registryAccessor.GetValue(_regRoot, REGISTRY_KEY_WIDTHS, "").Split(New Char() {SEPARATOR}, StringSplitOptions.RemoveEmptyEntries)

      ' A width that is not a valid integer makes Convert.ToInt32 throw, so Load fails rather than
      ' skipping that entry.
      Dim intWidthList As IList(Of Integer) = widthList.Select(Function(s) Convert.ToInt32(s)).ToList()
      intWidthList = PadColumnWidths(intWidthList, displayStringIdxList)

      ' Zip stops at the shorter list, so extra widths are discarded; for example, names
      ' "Name,Size" with widths "120,80,60" pair as (Name,120) and (Size,80).
      Dim columnNameWidthTupleList As IList(Of Tuple(Of String, Integer)) = displayStringIdxList.Zip(intWidthList, Function(name As String, width As Integer) Tuple.Create(name, width)).ToList()
      EliminateUndefinedColumns(columnNameWidthTupleList)

      Dim sortedColumnDtoList = columnNameWidthTupleList.Select(Function(nameWidthTuple)
                                                                   Dim columnName As ColumnNames
                                                                   [Enum].TryParse(nameWidthTuple.Item1, columnName)
                                                                   ' When no default column matches, a placeholder with
                                                                   ' column name -1 and an empty display name is used,
                                                                   ' and only the stored width carries over.
                                                                   Dim originalColumnDto As ColumnDefinitionDto = Columns.DefaultColumns.Where(Function(c) c.ColumnName.Equals(columnName)).DefaultIfEmpty(New ColumnDefinitionDto(-1, String.Empty, Integer.MinValue, ColumnAlignment.NotGiven, ColumnDefinitionDto.ListColumnDataType.NotGiven)).First
                                                                   Return New ColumnDefinitionDto(originalColumnDto.ColumnName, _
                                                                                                    originalColumnDto.DisplayName, _
                                                                                                    nameWidthTuple.Item2, _
                                                                                                    originalColumnDto.Alignment, _
                                                                                                    originalColumnDto.ColumnDataType)
                                                                End Function).ToList()
      ' Union yields the saved columns first and keeps the first of any duplicates by name. A
      ' default column is therefore appended only when the saved list lacks it.
      Return sortedColumnDtoList.Union(Columns.DefaultColumns.ToList(), New ColumnNameComparer()).ToList()
   End Function

   Private Sub EliminateUndefinedColumns(ByRef sortedColumns As IList(Of Tuple(Of String, Integer)))
      sortedColumns = sortedColumns _
                     .Where(Function(leftDto As Tuple(Of String, Integer)) _
                               Columns.DefaultColumns.Any(Function(dto) dto.ColumnName.ToString().Equals(leftDto.Item1))).ToList()
   End Sub

   Public Sub Save(listView As ListView)
      SaveColumnReorderSetting(listView)
      SaveDisplayStringSetting(listView)
   End Sub

   Private Sub SaveDisplayStringSetting(listView As ListView)
      ' Keying by DisplayIndex emits the values left to right as shown on screen; two columns with
      ' the same DisplayIndex would make Add throw.
      Dim sortedColumns As New SortedDictionary(Of Integer, String)()
      Dim columnWidths As String
      For i As Integer = 0 To listView.Columns.Count - 1
         sortedColumns.Add(listView.Columns(i).DisplayIndex, listView.Columns(i).Width.ToString())
      Next
      columnWidths = String.Empty
      For Each columnWidth As KeyValuePair(Of Integer, String) In sortedColumns
         columnWidths &= columnWidth.Value & SEPARATOR
      Next
      ' Removes the trailing separator; with no columns the string is empty and Substring throws.
      columnWidths = columnWidths.Substring(0, columnWidths.Length - 1)
      _registryAccessor.SetValue(_regRoot, REGISTRY_KEY_WIDTHS, columnWidths)
   End Sub

   Private Sub SaveColumnReorderSetting(listView As ListView)
      Dim sortedColumns As New SortedDictionary(Of Integer, String)()
      For i As Integer = 0 To listView.Columns.Count - 1
         ' The column Name is stored, so only columns whose Name matches a default column's name
         ' survive the next Load.
         sortedColumns.Add(listView.Columns(i).DisplayIndex, listView.Columns(i).Name)
      Next
      Dim displayStringIndex As String = String.Empty
      For Each column As KeyValuePair(Of Integer, String) In sortedColumns
         displayStringIndex &= column.Value & SEPARATOR
      Next
      displayStringIndex = displayStringIndex.Substring(0, displayStringIndex.Length - 1)
      _registryAccessor.SetValue(_regRoot, REGISTRY_KEY_DISPLAYORDER, displayStringIndex)
   End Sub

   ''' <summary>
   ''' In case a hostile takeover has modified the registry, this will validate the list of column names 
   ''' and make sure there is a corresponding entry in the width list. If one column name is missing, give
   ''' it the default width.  If there's no name for an entry in the width list, ignore it as the list processing
   ''' logic later on will only take in to account those columns that exist.
   ''' </summary>
   Private Function PadColumnWidths(sortedColumnWidths As IList(Of Integer), sortedColumnNames As IList(Of String)) As IList(Of Integer)
      ' Only names beyond the stored widths are handled; for example, three names and one width
      ' loop over indexes 1 and 2, each getting its default width or 100.
      Dim NameCount As Integer = sortedColumnNames.Count
      Dim WidthCount As Integer = sortedColumnWidths.Count
      Dim ColumnName As ColumnNames
      Dim ColumnNameString As String

      For i As Integer = WidthCount To NameCount - 1
         ColumnNameString = sortedColumnNames(i)
         ' Enum.Parse throws on a name that is not a ColumnNames member, so an unknown name in the
         ' padded range stops Load.
         ColumnName = [Enum].Parse(GetType(ColumnNames), ColumnNameString)
         If (Columns.DefaultColumns.Any(Function(dto) dto.ColumnName = ColumnName)) Then
            sortedColumnWidths.Add(Columns.DefaultColumns(ColumnName).Width)
         Else
            sortedColumnWidths.Add(DEFAULT_WIDTH)
         End If
      Next

      Return sortedColumnWidths.Concat(Enumerable.Repeat(DEFAULT_WIDTH, Math.Max(NameCount - sortedColumnWidths.Count, 0))).ToList()
   End Function

   Private Class ColumnNameComparer
      Inherits EqualityComparer(Of ColumnDefinitionDto)

      Public Overrides Function Equals(x As ColumnDefinitionDto, y As ColumnDefinitionDto) As Boolean
         ' Only ColumnName decides equality, so DTOs that differ in width or display name still
         ' count as the same column for Union.
         Return x.ColumnName.Equals(y.ColumnName)
      End Function

      Public Overrides Function GetHashCode(obj As ColumnDefinitionDto) As Integer
         Return obj.ColumnName.GetHashCode()
      End Function
   End Class
End Class
