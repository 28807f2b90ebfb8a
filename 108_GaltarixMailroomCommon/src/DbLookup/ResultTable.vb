' Holds lookup results as a grid of named columns and rows of cells, filled from a locator field's
' alternatives, a SQL record set or a set of query results. Each Init method builds the columns,
' then adds rows whose cells line up with the columns by position. Each one finishes by calling
' DetectColumnTypesInStringColumns, which gives string columns a more specific type from their
' contents. Sub-tables cut out by row index share this table's column list. UpdateXDocFields
' writes each row back into XDoc fields and table cells through the settings' mappings, and raises
' XDocFieldUpdated for each plain field it sets.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Namespace DbLookup
    Public Class ResultTable
        ''' <summary>
        ''' The cells of every row are kept in the same order as this list; GetVisibleRowCells,
        ''' GetSearchHit and GetCell all match cells to columns by position.
        ''' </summary>
        Private _columns As New List(Of ResultColumn)
        Private _rows As New List(Of ResultRow)

        Public ProcessingTimeInSeconds As Double
        Public QueryResults As IQueryResults
        Public IsValidImmediateSearchHit As Boolean

        ''' <summary>
        ''' Raised by SetLookupField after a non-table XDoc field has been overwritten; table cells
        ''' written by SetLookupFieldCell do not raise it.
        ''' </summary>
        Public Event XDocFieldUpdated(xDocField As CscXDocField)

        Public ReadOnly Property ColumnCount As Integer
            Get
                Return _columns.Count
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return _rows.Count
            End Get
        End Property

        Public Function GetColumn(columnIndex As Integer) As ResultColumn
            Return _columns(columnIndex)
        End Function

        ''' <summary>
        ''' Returns a table with the same columns and at most one row; an index outside 0 to
        ''' RowCount-1 gives an empty table rather than an exception, and the row object itself is
        ''' shared with this table.
        ''' </summary>
        Public Function GetResultTableFromRowIndex(rowIndex As Integer) As ResultTable
            Dim newResultTable As New ResultTable()
            newResultTable.InitColumns(Me)
            If rowIndex < 0 OrElse rowIndex >= RowCount Then
                Return newResultTable
            End If

            newResultTable.AddRow(_rows(rowIndex))
            Return newResultTable
        End Function

        ''' <summary>
        ''' Rows are added in the order given. Indexes out of range are skipped and a repeated index
        ''' adds the same row again; for example, indexes 2, 9, 2 on a five-row table give row 2
        ''' twice.
        ''' </summary>
        Public Function GetResultTableFromRowIndexes(rowIndexes As List(Of Integer)) As ResultTable
            Dim newResultTable As New ResultTable()
            newResultTable.InitColumns(Me)
            If rowIndexes.Count = 0 Then
                Return newResultTable
            End If

            For Each rowIndex As Integer In rowIndexes
                If rowIndex >= 0 AndAlso rowIndex < RowCount Then
                    newResultTable.AddRow(_rows(rowIndex))
                End If
            Next
            Return newResultTable
        End Function

        ''' <summary>
        ''' Keeps the cells whose column name is a key in visibleColumns, in column order. The i-th
        ''' cell is matched to the i-th column, so each row must have no more cells than there are
        ''' columns.
        ''' </summary>
        Public Function GetVisibleRowCells(rowIndex As Integer, visibleColumns As Dictionary(Of String, ColumnInfo)) As List(Of ResultCell)
            Dim visibleCells As New List(Of ResultCell)()
            Dim resultRow As ResultRow = _rows(rowIndex)
            For i As Integer = 0 To resultRow.Cells.Count - 1 Step 1
                Dim columnName As String = _columns(i).Name
                If visibleColumns.ContainsKey(columnName) Then
                    visibleCells.Add(resultRow.Cells(i))
                End If
            Next

            Return visibleCells
        End Function

        ''' <summary>
        ''' Builds one row per alternative, carrying its confidence and StringTag. With no
        ''' alternatives the table ends up with no columns and no rows.
        ''' </summary>
        Public Sub InitFromLocatorAlternatives(locatorField As CscXDocField)
            _columns = New List(Of ResultColumn)
            _rows = New List(Of ResultRow)
            If locatorField.Alternatives.Count = 0 Then
                Return
            End If

            ' Columns come from the first alternative's subfields only. A later alternative with
            ' fewer subfields gets empty cells for the missing columns.
            Dim maxCount As Integer = locatorField.Alternatives(0).SubFields.Count
            ' When the first alternative has no subfields, the table gets a single column named
            ' from the resource string, and each row holds one cell with the alternative's text.
            If maxCount > 0 Then
                For i As Integer = 0 To maxCount - 1 Step 1
                    Dim resultColumn As ResultColumn = New ResultColumn()
                    resultColumn.Name = locatorField.Alternatives(0).SubFields(i).Name
                    _columns.Add(resultColumn)
                Next
            Else
                Dim resultColumnResultTable As ResultColumn = New ResultColumn()
                resultColumnResultTable.Name = My.Resources.DbLookup_lng.LocatorAlternativeColumnName
                _columns.Add(resultColumnResultTable)
            End If

            For altIndex As Integer = 0 To locatorField.Alternatives.Count - 1 Step 1
                Dim altItem As CscXDocFieldAlternative = locatorField.Alternatives(altIndex)
                Dim resultRow As ResultRow = New ResultRow()
                resultRow.Confidence = altItem.Confidence
                If maxCount > 0 Then
                    ' Subfields beyond the first alternative's count are dropped. For example,
                    ' with 3 columns, an alternative with 5 subfields fills cells from its first
                    ' 3, while one with 1 subfield gives 1 filled cell and 2 empty cells from the
                    ' loop below.
                    Dim subFieldCount As Integer = Math.Min(maxCount, altItem.SubFields.Count)
                    For colIndex As Integer = 0 To subFieldCount - 1 Step 1
                        Dim subField As CscXDocSubField = altItem.SubFields(colIndex)
                        Dim resultCell As ResultCell = New ResultCell()
                        resultCell.ColumnName = subField.Name
                        resultCell.Text = subField.Text
                        resultCell.ParsedValue = resultCell.Text
                        resultCell.Top = subField.Top
                        resultCell.Left = subField.Left
                        resultCell.Width = subField.Width
                        resultCell.Height = subField.Height
                        resultCell.PageIndex = subField.PageIndex
                        resultRow.Cells.Add(resultCell)
                    Next
                    For colIndex As Integer = subFieldCount To maxCount - 1 Step 1
                        Dim emptyCell As ResultCell = New ResultCell()
                        emptyCell.ColumnName = _columns(colIndex).Name
                        emptyCell.Text = String.Empty
                        emptyCell.ParsedValue = String.Empty
                        resultRow.Cells.Add(emptyCell)
                    Next
                Else
                    ' This cell gets only a name and text; its ParsedValue and position stay at
                    ' their defaults.
                    Dim resultCell As ResultCell = New ResultCell()
                    resultCell.ColumnName = My.Resources.DbLookup_lng.LocatorAlternativeColumnName
                    resultCell.Text = altItem.Text
                    resultRow.Cells.Add(resultCell)
                End If

                resultRow.Info = altItem.StringTag
                _rows.Add(resultRow)
            Next

            DetectColumnTypesInStringColumns()
        End Sub

        ''' <summary>
        ''' Columns come from settings.DbColumnInfo, and a null record set leaves those columns with
        ''' no rows. Each cell is paired with the column info at the same position. SearchHit is
        ''' worked out from the cell's final text against searchText, using the settings' wildcard.
        ''' </summary>
        Friend Sub InitFromRecordSet(cscRecordSet As CscSQLRecordset, settings As SettingsRelational, Optional searchText As String = "")
            InitColumnNames(settings.DbColumnInfo)
            _rows = New List(Of ResultRow)
            If cscRecordSet Is Nothing Then
                Return
            End If

            For rowIndex As Integer = 0 To cscRecordSet.RecordCount - 1 Step 1
                Dim cscSqlRow As CscSQLRow = cscRecordSet.RowByIndex(rowIndex)
                Dim resultRow As ResultRow = New ResultRow()
                For colIndex As Integer = 0 To cscSqlRow.CellCount - 1 Step 1
                    Dim cscSqlCell As CscSQLCell = cscSqlRow.CellByIndex(colIndex)
                    Dim columnInfo As ColumnInfo = settings.DbColumnInfo.GetColumnInfo(colIndex)
                    Dim resultCell As ResultCell = New ResultCell()
                    resultCell.ColumnName = columnInfo.FieldName
                    ' Null and empty values become empty text and keep the default DataType, so
                    ' only cells that hold a value carry the column's field type.
                    If Not IsDBNull(cscSqlCell.Value) AndAlso Not String.IsNullOrEmpty(cscSqlCell.Value) Then
                        Dim stringValue As String = cscSqlCell.Value
                        Dim fieldDataType As CscSQLFieldType = columnInfo.FieldType
                        resultCell.DataType = fieldDataType
                        If fieldDataType = CscSQLFieldType.SQL_Boolean Then
                            ' The boolean text is replaced by the parsed value's ToString, which
                            ' is what SetLookupField compares with True.ToString() when it writes
                            ' 1 or 0.
                            resultCell.ParsedValue = SqlCellTextParser.ParseBoolean(stringValue)
                            resultCell.Text = resultCell.ParsedValue.ToString()
                        Else
                            If fieldDataType = CscSQLFieldType.SQL_DateTime Then
                                resultCell.Text = stringValue
                                ' DateTime.Parse reads the text with the current culture and
                                ' throws if the text is not a date.
                                resultCell.ParsedValue = DateTime.Parse(stringValue)
                            Else
                                If fieldDataType = CscSQLFieldType.SQL_Numeric Then
                                    resultCell.Text = stringValue
                                    resultCell.ParsedValue = SqlCellTextParser.ParseNumber(stringValue)
                                Else
                                    resultCell.Text = stringValue
                                    resultCell.ParsedValue = stringValue
                                End If
                            End If
                        End If
                    Else
                        resultCell.Text = String.Empty
                        resultCell.ParsedValue = String.Empty
                    End If

                    resultCell.SearchHit = QueryRelational.IsSearchHit(columnInfo.FieldType, settings.Wildcard, resultCell.Text, searchText)
                    resultRow.Cells.Add(resultCell)
                Next

                _rows.Add(resultRow)
            Next

            DetectColumnTypesInStringColumns()
        End Sub

        ''' <summary>
        ''' Makes one column per configured database column, in order, with its type taken from the
        ''' field type. A new list replaces the old one, so sub-tables made earlier keep the old
        ''' columns.
        ''' </summary>
        Private Sub InitColumnNames(dbColumnInfos As DatabaseColumnInfo)
            _columns = New List(Of ResultColumn)
            For columnIndex As Integer = 0 To dbColumnInfos.Count - 1 Step 1
                Dim info As ColumnInfo = dbColumnInfos.GetColumnInfo(columnIndex)
                Dim resultColumn As ResultColumn = New ResultColumn()
                resultColumn.Name = info.FieldName
                resultColumn.DisplayName = info.DisplayName
                resultColumn.Type = QueryRelational.GetColumnType(info.FieldType)
                _columns.Add(resultColumn)
            Next
        End Sub

        Friend Sub InitFromQueryResults(resultItems As IQueryResults, settings As SettingsDbLookup)
            ' A null result set counts as zero results, so the overload below runs no row loop and
            ' never dereferences resultItems.
            Dim numberOfResults As Integer = If(resultItems Is Nothing, 0, resultItems.Count)
            InitFromQueryResults(resultItems, settings, numberOfResults, 0)
        End Sub

        ''' <summary>
        ''' Reads numberOfResults results starting at offSet, so offSet 20 with numberOfResults 10
        ''' reads results 20 through 29. Each row takes the result's confidence, and each cell takes
        ''' the value at its column's position in the result's string values.
        ''' </summary>
        Friend Sub InitFromQueryResults(resultItems As IQueryResults, settings As SettingsDbLookup, numberOfResults As Integer, offSet As Integer)
            InitColumnNames(settings.DbColumnInfo)
            For resultIndex As Integer = 0 To numberOfResults - 1
                Dim adjustedIndex As Integer = resultIndex + offSet
                Dim queryResult As IQueryResult = resultItems.GetQueryResult(adjustedIndex)
                Dim resultConfidence As Double = queryResult.Confidence
                Dim resultRow As ResultRow = New ResultRow()
                resultRow.Confidence = resultConfidence
                Dim rowValues = queryResult.GetResultString()
                For colIndex As Integer = 0 To settings.DbColumnInfo.Count - 1 Step 1
                    Dim resultCell As ResultCell = New ResultCell()
                    resultCell.ColumnName = settings.DbColumnInfo(colIndex)
                    resultCell.Text = rowValues(colIndex)
                    resultCell.ParsedValue = resultCell.Text
                    resultRow.Cells.Add(resultCell)
                Next

                _rows.Add(resultRow)
            Next

            QueryResults = resultItems
            DetectColumnTypesInStringColumns()
        End Sub

        Public Function GetSearchHit(columnIndex As Integer, rowIndex As Integer) As Boolean
            Return _rows(rowIndex).Cells(columnIndex).SearchHit
        End Function

        Public Function GetColumnName(columnIndex As Integer) As String
            Return _columns(columnIndex).Name
        End Function

        ''' <summary>
        ''' Returns the position of the first column whose name equals columnName, or -1 when none
        ''' does; SetLookupFields skips a mapping on -1.
        ''' </summary>
        Friend Function GetColumnIndex(columnName As String) As Integer
            For index As Integer = 0 To _columns.Count - 1 Step 1
                If _columns(index).Name = columnName Then
                    Return index
                End If
            Next

            Return -1
        End Function

        ''' <summary>
        ''' The sub-table gets the same column list object as the source, so a type set on a column
        ''' through either table shows in both.
        ''' </summary>
        Private Sub InitColumns(resultTable As ResultTable)
            _rows = New List(Of ResultRow)
            _columns = resultTable._columns
        End Sub

        Private Sub AddRow(row As ResultRow)
            _rows.Add(row)
        End Sub

        Public Function GetRow(rowIndex As Integer) As ResultRow
            Return _rows(rowIndex)
        End Function

        Public Function GetRowValues(rowIndex As Integer) As List(Of String)
            Dim cellValues = _rows(rowIndex).Cells.Select(Function(resultCell) resultCell.Text)
            Return cellValues.ToList()
        End Function

        ''' <summary>
        ''' Rows are written in order. A plain field destination is overwritten by each row, so the
        ''' last row's value remains; a table destination gets one new row appended for each result
        ''' row.
        ''' </summary>
        Public Sub UpdateXDocFields(xDocFields As CscXDocFields, settings As SettingsBase)
            For i As Integer = 0 To RowCount - 1
                SetLookupFields(settings, xDocFields, Me, i)
            Next
        End Sub

        Private Sub SetLookupFields(settings As SettingsBase, xDocFields As CscXDocFields, resultTable As ResultTable, rowIndex As Integer)
            ' Array for all Table fields in XDoc
            ' The TableName is the key in this collection, the xDocTableRow is the object.
            Dim xDocTableRows As New Dictionary(Of String, CscXDocTableRow)()

            ' A mapping is skipped when its source or destination field name is empty, or when its
            ' source matches no column.
            For Each i As Integer In Enumerable.Range(0, settings.Mappings.Count)
                Dim mapping As Mapping = settings.Mappings.Values(i)

                If Not String.IsNullOrEmpty(mapping.Source) AndAlso Not String.IsNullOrEmpty(mapping.Destination.FieldName) Then
                    'Find the DbResult index for the specified DbField     
                    Dim iLKResult As Integer = resultTable.GetColumnIndex(mapping.Source)
                    If iLKResult >= 0 Then
                        Dim xDocField As CscXDocField

                        If mapping.Destination.IsTable Then
                            '---------------------------------------------------------------------------------------------
                            ' The destination is a Table field in the XDoc
                            '---------------------------------------------------------------------------------------------
                            Dim xDocTableName As String = mapping.Destination.FieldName
                            xDocField = xDocFields(xDocTableName)

                            ' If the xdoc table row associated with the xDocTableName doesn't exist create a new row 
                            ' and insert it into xDocTableRows
                            Dim xDocTableRow As CscXDocTableRow = Nothing
                            ' The dictionary lives only for one result row, so all mappings into
                            ' the same table share one appended row; two mappings to columns A and
                            ' B of one table fill both cells of a single new row.
                            If Not xDocTableRows.TryGetValue(xDocTableName, xDocTableRow) Then
                                xDocTableRow = xDocField.Table.Rows.Append()
                                xDocTableRows.Add(xDocTableName, xDocTableRow)
                            End If

                            Dim cellName As String = mapping.Destination.ColumnName
                            SetLookupFieldCell(xDocTableRow, cellName, resultTable.GetCell(iLKResult, rowIndex))
                        Else
                            xDocField = xDocFields(mapping.Destination.FieldName)
                            SetLookupField(xDocField, resultTable.GetCell(iLKResult, rowIndex))
                        End If
                    End If
                End If
            Next
        End Sub

        Private Function GetCell(columnIndex As Integer, rowIndex As Integer) As ResultCell
            Return _rows(rowIndex).Cells(columnIndex)
        End Function

        Private Sub SetLookupField(pField As CscXDocField, resultField As ResultCell)
            ClearFieldWords(pField.Words)

            If resultField.DataType = CscSQLFieldType.SQL_Boolean Then
                ' A boolean cell is written as 1 when its text equals True.ToString() and as 0
                ' otherwise; every other type is written as its text.
                pField.Text = If(resultField.Text = True.ToString(), 1, 0).ToString()
            Else
                pField.Text = resultField.Text
            End If

            pField.Left = resultField.Left
            pField.Top = resultField.Top
            pField.Width = resultField.Width
            pField.Height = resultField.Height
            pField.PageIndex = resultField.PageIndex
            pField.ExtractionConfident = True

            RaiseEvent XDocFieldUpdated(pField)
        End Sub

        ''' <summary>
        ''' Words are removed from the last index down, so each removal leaves the indexes still to
        ''' be removed unchanged.
        ''' </summary>
        Private Shared Sub ClearFieldWords(words As ICscXDocWords)
            Dim wordCount As Integer = words.Count
            While wordCount > 0
                wordCount = wordCount - 1
                words.Remove(wordCount)
            End While
        End Sub

        Private Shared Sub SetLookupFieldCell(pRow As CscXDocTableRow, sColumnName As String, resultCell As ResultCell)
            Dim pCell As CscXDocTableCell = pRow.Cells(sColumnName)

            If resultCell.DataType = CscSQLFieldType.SQL_Boolean Then
                pCell.Text = If(resultCell.Text = True.ToString(), 1, 0).ToString()
            Else
                pCell.Text = resultCell.Text
            End If

            pCell.Left = resultCell.Left
            pCell.Top = resultCell.Top
            pCell.Width = resultCell.Width
            pCell.Height = resultCell.Height
            pCell.PageIndex = resultCell.PageIndex
            pCell.ExtractionConfident = True
        End Sub

        ''' <summary>
        ''' Only columns still typed as string are checked. Their cells are parsed in row order and
        ''' the parse results combined; columns of any other type are left as they are.
        ''' </summary>
        Friend Sub DetectColumnTypesInStringColumns()
            For columnIndex As Integer = 0 To ColumnCount - 1
                Dim resultColumn As ResultColumn = _columns(columnIndex)
                If resultColumn.Type <> ColumnType.ColumnTypeString Then
                    Continue For
                End If

                Dim result As SqlCellTextParser.ParseResult = New SqlCellTextParser.ParseResult()
                For rowIndex As Integer = 0 To RowCount - 1

                    Dim parsed As SqlCellTextParser.ParseResult = SqlCellTextParser.Execute(GetCell(columnIndex, rowIndex).Text)
                    ' Scanning stops at the first cell that parses as none of date, boolean or
                    ' number. A text there keeps the column a string column; an empty cell (a
                    ' null value) keeps the type of the rows before it.
                    If Not parsed.IsDate AndAlso Not parsed.IsBoolean AndAlso Not parsed.IsNumeric Then
                        If Len(GetCell(columnIndex, rowIndex).Text) > 0 Then result = New SqlCellTextParser.ParseResult()
                        Exit For
                    End If
                    result.Combine(parsed)
                Next

                ' When the combined result allows more than one type, date wins over number and
                ' number wins over boolean; if none holds, the column stays a string column.
                If result.IsDate Then
                    resultColumn.Type = ColumnType.ColumnTypeDate
                ElseIf result.IsNumeric Then
                    resultColumn.Type = ColumnType.ColumnTypeNumber
                ElseIf result.IsBoolean Then
                    resultColumn.Type = ColumnType.ColumnTypeBool
                End If
            Next
        End Sub
    End Class
End Namespace
