' Describes one lookup hit: an integer Id, a Confidence score and the hit's field values as
' strings.
Namespace DbLookup
''' <summary>
''' IQueryResult
''' </summary>
''' <seealso cref="ResultTable"></seealso>
Public Interface IQueryResult
    ReadOnly Property Id As Integer
    ReadOnly Property Confidence As Double

    Function GetResultString() As String()
End Interface
End Namespace
