' Wraps one associative-search alternative as an IQueryResult. Confidence comes straight from the
' wrapped alternative, Id is always zero, and the result string is the text of each subfield in
' index order.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Namespace DbLookup
Public Class AssociativeSearchQueryResult
   Implements IQueryResult

   Public Property ResultItem As ICscXDocFieldAlternative

   Public ReadOnly Property Id As Integer Implements IQueryResult.Id
      Get
         Return 0
      End Get
   End Property

   Public ReadOnly Property Confidence As Double Implements IQueryResult.Confidence
      Get
         Return Me.ResultItem.Confidence
      End Get
   End Property

   Public Function GetResultString() As String() Implements IQueryResult.GetResultString
      ' Each subfield gets one array slot, so an alternative with no subfields yields an empty
      ' array.
      Dim result As String() = New String(Me.ResultItem.SubFields.Count - 1) {}

      For index As Integer = 0 To Me.ResultItem.SubFields.Count - 1
         result(index) = Me.ResultItem.SubFields.ItemByIndex(index).Text
      Next

      Return result
   End Function
End Class
End Namespace
