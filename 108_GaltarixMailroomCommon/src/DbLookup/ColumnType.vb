' Lists the four kinds of value a lookup column can hold.
Namespace DbLookup
Public Enum ColumnType
    ColumnTypeString
    ColumnTypeNumber
    ColumnTypeDate
    ColumnTypeBool
End Enum
End Namespace
