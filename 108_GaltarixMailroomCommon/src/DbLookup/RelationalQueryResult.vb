' Adapts one SQL row to IQueryResult. Id is always 0 and Confidence always 1.0. GetResultString
' throws NotImplementedException, so row values are reached through ResultRow.
Imports Galtarix.Cascade.Project

Namespace DbLookup
Public Class RelationalQueryResult
    Implements IQueryResult
#Region "public properties"
    Public Property ResultRow As CscSQLRow
#End Region

#Region "public interface methods"
    Public ReadOnly Property Id() As Integer Implements IQueryResult.Id
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Confidence() As Double Implements IQueryResult.Confidence
        Get
            Return 1.0
        End Get
    End Property

    Public Function GetResultString() As String() Implements IQueryResult.GetResultString
        Throw New NotImplementedException()
    End Function
#End Region
End Class
End Namespace
