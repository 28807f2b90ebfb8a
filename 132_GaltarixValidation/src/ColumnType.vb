''' <summary>
''' How a column of a document list sorts and shows its values; the designer's batch view keeps one per column.
''' </summary>
Public Enum ColumnType
    None = 0
    Numeric = 1
    [Date] = 2
    Percent = 3
    ' The names under which the column chooser offers them.
    ctText = None
    ctNumber = Numeric
    ctDate = [Date]
    ctPercent = Percent
End Enum
