' Wraps one fuzzy search hit as an IQueryResult. Id and Confidence come straight from the result
' item. The record's field values are fetched on demand from the database that the shared
' GetDbFunc returns.
Imports Galtarix.Cascade.Project

Namespace DbLookup
Public Class FuzzyQueryResult
    Implements IQueryResult
#Region "public properties"
    Public Property ResultItem As CscDatabaseResItem
#End Region

#Region "events"
    Public Delegate Function GetDb() As CscDatabase
    ''' <summary>
    ''' This is shared by every instance. It must be assigned before GetResultString is called,
    ''' otherwise invoking Nothing throws.
    ''' </summary>
    Public Shared Property GetDbFunc() As GetDb

#End Region

#Region "public interface methods"
    Public ReadOnly Property Id() As Integer Implements IQueryResult.Id
        Get
            Return ResultItem.RecID
        End Get
    End Property

    Public ReadOnly Property Confidence() As Double Implements IQueryResult.Confidence
        Get
            Return ResultItem.Score
        End Get
    End Property

    Public Function GetResultString() As String() Implements IQueryResult.GetResultString
        ' The record is looked up by the 64-bit record id, while Id above reports RecID.
        Return GetDbFunc.Invoke().GetRecordData64(ResultItem.RecID64)
    End Function
#End Region
End Class
End Namespace
