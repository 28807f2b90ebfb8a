' Adapts an associative-search alternatives collection to IQueryResults so the generic
' result-table code can use it. Each index access wraps the alternative in a new
' AssociativeSearchQueryResult. Both GetResultTable overloads build a ResultTable from this
' object, then copy the processing time onto it and, when immediate search is on, the single-hit
' verdict. The caller must assign ProcessingTimeInSeconds before a table is built, because it is
' copied as it stands.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Namespace DbLookup
Public Class AssociativeSearchQueryResults
   Implements IQueryResults

   Public Property ResultItems As ICscXDocFieldAlternatives

   Public ReadOnly Property Count As Integer Implements IQueryResults.Count
      Get
         Return Me.ResultItems.Count
      End Get
   End Property

   Public Function GetQueryResult(index As Integer) As IQueryResult Implements IQueryResults.GetQueryResult
      Return New AssociativeSearchQueryResult() With {
         .ResultItem = Me.ResultItems.ItemByIndex(index)
         }
   End Function

   Public Function IsValidImmediateSearchHit() As Boolean Implements IQueryResults.IsValidImmediateSearchHit
      ' A valid hit needs exactly one alternative whose confidence is 1 within 0.0001: 0.99995
      ' passes, 0.9998 does not.
      Return Me.ResultItems IsNot Nothing AndAlso
         Me.ResultItems.Count = 1 AndAlso
         Math.Abs(Me.ResultItems.ItemByIndex(0).Confidence - 1.0) < 0.0001
   End Function

   Public Function GetResultTable(ByVal cscDatabase As CscDatabase, ByVal settings As SettingsDbLookup,
      ByVal numberOfResults As Integer, ByVal offSet As Integer) As ResultTable Implements IQueryResults.GetResultTable
      Dim resultTable As New ResultTable
      resultTable.InitFromQueryResults(Me, settings, numberOfResults, offSet)
      Me.SetTableResultProperties(resultTable, settings)
      Return resultTable
   End Function

   Public Function GetResultTable(ByVal settings As SettingsDbLookup) As ResultTable Implements IQueryResults.GetResultTable
      Dim resultTable As New ResultTable
      resultTable.InitFromQueryResults(Me, settings)
      Me.SetTableResultProperties(resultTable, settings)
      Return resultTable
   End Function

   Private Sub SetTableResultProperties(ByVal resultTable As ResultTable, ByVal settings As SettingsDbLookup)
      resultTable.ProcessingTimeInSeconds = Me.ProcessingTimeInSeconds
      If settings.ImmediateSearch Then
         resultTable.IsValidImmediateSearchHit = Me.IsValidImmediateSearchHit()
      End If
   End Sub

   ''' <summary> ProcessingTimeInSeconds needs to be set by a Class using these Results. </summary>
   Public Property ProcessingTimeInSeconds As Double Implements IQueryResults.ProcessingTimeInSeconds
End Class
End Namespace
