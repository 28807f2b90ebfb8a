Imports System.Data.OleDb

Namespace Galtarix.Mailroom.NewSamples

''' <summary>
''' A filter of the sample database's list of training documents (T_TrainDoc): a column, the kind of value it holds
''' and the option it stands for; when active, it adds its condition (with its values as OleDb parameters) to the
''' WHERE clause. A date column takes a range: Value1 from, Value2 to, either end open.
''' </summary>
Partial Public Class FilterOption

    ''' <summary>The kind of value a column holds.</summary>
    Public Enum FieldType
        DBString
        DBText
        DBInteger
        DBLogical
        DBDateTime
    End Enum

    ''' <summary>The option a filter stands for. foClass is the choice between generic and specific samples.</summary>
    Public Enum FilterOptionType
        CompletedBoolean
        BatchClassName
        BatchName
        NTUser
        NTStation
        TrainClassification
        TrainExtraction
        TrainSpecific
        Comment
        GroupValue
        BetweenValue_DateValue
        EQUAL_IntValue
        foClass = TrainSpecific
    End Enum

    Public Sub New(ByVal sColName As String, ByVal eFieldType As FieldType, ByVal eFilterType As FilterOptionType)
        Me.New()
        ColName = sColName
        DBFieldType = eFieldType
        Type = eFilterType
    End Sub

    Public Property ColName() As String

    Public Property DBFieldType() As FieldType

    Public Property Type() As FilterOptionType

    Public Property Active() As Boolean

    Public Property Value1() As Object

    Public Property Value2() As Object

    ''' <summary>The column's name without its brackets.</summary>
    Public ReadOnly Property Name() As String
        Get
            Return ColName.Trim("["c, "]"c)
        End Get
    End Property

    ''' <summary>The value as shown: a date range as "from - to".</summary>
    Public ReadOnly Property ValueText() As String
        Get
            If DBFieldType = FieldType.DBDateTime Then
                Return String.Format("{0} - {1}", Value1, Value2)
            End If
            Return Convert.ToString(Value1)
        End Get
    End Property

    ''' <summary>
    ''' The condition on the column, its values appended to the parameters in the order of their "?": equal for
    ''' text, numbers and flags, contained for a memo, within the range for a date.
    ''' </summary>
    Public Function GetWhereCondition(ByVal oParameters As List(Of OleDbParameter)) As String
        Select Case DBFieldType
            Case FieldType.DBText
                oParameters.Add(New OleDbParameter("?", "%" & Convert.ToString(Value1) & "%"))
                Return ColName & " LIKE ?"
            Case FieldType.DBDateTime
                Dim conditions As New List(Of String)
                If Value1 IsNot Nothing AndAlso Not Value1.Equals(Date.MinValue) Then
                    oParameters.Add(New OleDbParameter("?", OleDbType.Date) With {.Value = Value1})
                    conditions.Add(ColName & " >= ?")
                End If
                If Value2 IsNot Nothing AndAlso Not Value2.Equals(Date.MinValue) Then
                    oParameters.Add(New OleDbParameter("?", OleDbType.Date) With {.Value = Value2})
                    conditions.Add(ColName & " <= ?")
                End If
                Return If(conditions.Count = 0, "1 = 1", String.Join(" AND ", conditions))
            Case Else
                oParameters.Add(New OleDbParameter("?", Value1))
                Return ColName & " = ?"
        End Select
    End Function

End Class

End Namespace
