' Describes one list column by name, width, horizontal alignment and a text, number or date type.
' Instances are built from single values or copied from another definition. Two definitions count
' as equal only when all four values match.
Imports System.Windows.Forms

Public Class ColumnDefinitionDto
    Implements IEquatable(Of ColumnDefinitionDto)

#Region "Types"

    ''' <summary>
    ''' Values start at 1, so a column whose type was never set holds 0, which matches no named
    ''' member.
    ''' </summary>
    Public Enum ListColumnType
        ColumnTypeText = 1
        ColumnTypeNumber = 2
        ColumnTypeDate = 3
    End Enum

#End Region

#Region "Private data"

    Private _Name As String
    Private _Width As Integer
    Private _Alignment As HorizontalAlignment
    Private _ColumnType As ListColumnType

#End Region

#Region "Interface"

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return _Width
        End Get
        Set(ByVal Value As Integer)
            _Width = Value
        End Set
    End Property

    Public Property Alignment() As HorizontalAlignment
        Get
            Return _Alignment
        End Get
        Set(ByVal Value As HorizontalAlignment)
            _Alignment = Value
        End Set
    End Property

    Public Property ColumnType() As ListColumnType
        Get
            Return _ColumnType
        End Get
        Set(ByVal Value As ListColumnType)
            _ColumnType = Value
        End Set
    End Property

    ''' <summary>
    ''' Alignment keeps its default of Left and ColumnType stays 0, outside the enum's named values.
    ''' </summary>
    Public Sub New(ByVal colName As String, ByVal colWidth As Integer)
        Name = colName
        Width = colWidth
    End Sub

    Public Sub New(ByVal colName As String, ByVal colWidth As Integer, ByVal colAlignment As HorizontalAlignment, ByVal colType As ListColumnType)
        Name = colName
        Width = colWidth
        Alignment = colAlignment
        ColumnType = colType
    End Sub

    ''' <summary>
    ''' Copies all four values, and passing Nothing throws NullReferenceException on the first read.
    ''' </summary>
    Public Sub New(ByVal columnDef As ColumnDefinitionDto)
        Name = columnDef.Name
        Width = columnDef.Width
        ColumnType = columnDef.ColumnType
        Alignment = columnDef.Alignment
    End Sub

    Public Overloads Function Equals(ByVal other As ColumnDefinitionDto) As Boolean Implements System.IEquatable(Of ColumnDefinitionDto).Equals
        ' A null other is never equal, and the reference check after it skips the field comparison
        ' when both sides are the same instance.
        If True.Equals(System.Object.ReferenceEquals(Nothing, other)) Then
            Return False
        End If

        If True.Equals(System.Object.ReferenceEquals(Me, other)) Then
            Return True
        End If

        ' Names are compared ordinally and case-sensitively, and two Nothing names match, so
        ' "Date" with width 80 differs from "date" with width 80.
        If Not _
                (String.Equals(Name, other.Name) AndAlso Width = other.Width AndAlso Alignment = other.Alignment AndAlso ColumnType = other.ColumnType) Then
            Return False
        End If

        Return True
    End Function

#End Region
End Class
