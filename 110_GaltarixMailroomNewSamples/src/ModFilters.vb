Namespace Galtarix.Mailroom.NewSamples
''' <summary>
''' This filter defines as string filter as include or exclude string.
''' </summary>
''' <remarks>No object variables and methods implemented!</remarks>
<Serializable()> _
Public Class StringFilter

#Region "Constructors"

    ''' <summary>
    ''' Standard constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        ' The list starts empty, so a new filter lets every value through until entries are added.
        mlstFilterList = New List(Of String)
    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As StringFilter)
        MyBase.New()

        ' The list itself is new, so adding to or removing from it never changes the source
        ' filter. Throws if source or its FilterList is Nothing.
        mlstFilterList = (From Item In source.FilterList Select CType(Item.Clone, String)).ToList
    End Sub

#End Region ' Constructors

#Region "Properties"

    Private mlstFilterList As List(Of String)
    ''' <summary>
    ''' This property contains all filter option for use as string filter.
    ''' </summary>
    ''' <value>Internal used List(Of String) value</value>
    ''' <returns>List of String</returns>
    ''' <remarks></remarks>
    Public Property FilterList() As List(Of String)
        Get
            Return mlstFilterList
        End Get
        Set(ByVal Value As List(Of String))
            ' The passed list is kept by reference, so later changes by the caller also change
            ' this filter. Nothing is accepted and means no filtering.
            mlstFilterList = Value
        End Set
    End Property

#End Region ' Properties

#Region "Methods"

#Region "Public Methods"

    ''' <summary>
    ''' This function checks, if Value is in FilterList. If FilterList = Nothing this functen returns allways True because an empty List makes no filter.
    ''' </summary>
    ''' <param name="Value">String to compare with FilterList</param>
    ''' <returns>True if Value is in FilterList.</returns>
    ''' <remarks></remarks>
    Public Function Contains(ByVal Value As String) As Boolean

        ' Nothing and an empty list both mean no restriction, so every value passes, including
        ' Nothing.
        If mlstFilterList Is Nothing Then Return True
        If mlstFilterList.Count = 0 Then Return True

        For Each Item In mlstFilterList

            ' VB string equality treats Nothing and an empty string as equal, so a Nothing Value
            ' matches an empty entry. Case sensitivity follows the Option Compare setting.
            If Item = Value Then Return True

        Next Item

        Return False

    End Function ' Contains(Value As String) As Boolean

#End Region ' Public Methods

#End Region ' Methods
End Class ' StringFilter

''' <summary>
''' This class defines a generic date filter
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class DateFilter

#Region "Constructors"

    ''' <summary>
    ''' Standard constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        ' Nothing for a Date is Date.MinValue. Contains reads that value as an open bound, so a
        ' new filter accepts every date.
        FromDate = Nothing
        ToDate = Nothing
    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As DateFilter)
        MyBase.New()

        ' Date is a value type, so the copy shares no state with the source. Throws if source is
        ' Nothing.
        FromDate = source.FromDate
        ToDate = source.ToDate
    End Sub

#End Region ' Constructors

#Region "Properties"

    ''' <summary>
    ''' This property defines the low bound date.
    ''' </summary>
    ''' <value>DateTime value</value>
    ''' <returns>DateTime value</returns>
    ''' <remarks></remarks>
    Public Property FromDate() As Date

    ''' <summary>
    ''' This proeprty defines the high bound date.
    ''' </summary>
    ''' <value>DateTime value</value>
    ''' <returns>DateTime value</returns>
    ''' <remarks></remarks>
    Public Property ToDate() As Date

#End Region ' Properties

#Region "Methods"

#Region "Public Methods"

    ''' <summary>
    ''' This function checks, if Value is between FromDate and ToDate
    ''' </summary>
    ''' <param name="Value">Date to check</param>
    ''' <returns>True if Value is between FromDate and ToDate</returns>
    ''' <remarks></remarks>
    Public Function Contains(ByVal Value As Date) As Boolean

        ' Both bounds are inclusive and compare the full date and time. For example, with FromDate
        ' 1 March and ToDate 31 March at midnight, 31 March 00:00 passes but 31 March 10:00 fails.
        ' A bound set to Date.MinValue on purpose also counts as unset.
        If FromDate.Equals(Nothing) Then
            If ToDate.Equals(Nothing) Then
                Return True
            Else
                If Value <= ToDate Then Return True
            End If
        Else
            If ToDate.Equals(Nothing) Then
                If Value >= FromDate Then Return True
            Else
                ' If FromDate is later than ToDate, no value can pass.
                If Value >= FromDate AndAlso Value <= ToDate Then Return True
            End If
        End If

        Return False

    End Function ' Contains(ByVal Value As Date) As Boolean

#End Region ' Public Methods

#End Region ' Methods

End Class ' DateFilter

''' <summary>
''' This class defines a generic filter option
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Partial Public Class FilterOption

#Region "Constructors"

    ''' <summary>
    ''' Standard constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        Column = String.Empty
        Filter = Nothing
        LowBound = Nothing
        HighBound = Nothing
    End Sub

    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As FilterOption)
        MyBase.New()

        ' Filter, LowBound and HighBound of source must all be set, because each nested copy
        ' constructor reads from its argument. The nested objects are new, so changes to the copy
        ' do not reach the source.
        Column = source.Column
        Filter = New StringFilter(source.Filter)
        LowBound = New DateFilter(source.LowBound)
        HighBound = New DateFilter(source.HighBound)
    End Sub

#End Region ' Constructors

#Region "Properties"

    ''' <summary>
    ''' The name of the column to filter.
    ''' </summary>
    ''' <value>String value</value>
    ''' <returns>String value</returns>
    ''' <remarks></remarks>
    Public Property Column() As String

    ''' <summary>
    ''' This property defines a filter object.
    ''' </summary>
    ''' <value>Object variable as StringFilter</value>
    ''' <returns>Object value as StringFilter</returns>
    ''' <remarks></remarks>
    Public Property Filter() As StringFilter

    ''' <summary>
    ''' This property defines the low bound date filter object.
    ''' </summary>
    ''' <value>Object variable as DateFilter</value>
    ''' <returns>Object value as DateFilter</returns>
    ''' <remarks></remarks>
    Public Property LowBound() As DateFilter

    ''' <summary>
    ''' This property defines the high bound date filter object.
    ''' </summary>
    ''' <value>Object variable as DateFilter</value>
    ''' <returns>Object value as DateFilter</returns>
    ''' <remarks></remarks>
    Public Property HighBound() As DateFilter

#End Region ' Properties

End Class ' FilterOption

''' <summary>
''' Filter object to simply get samples where only verified batches are wanted.
''' </summary>
''' <remarks></remarks>
Public Class BatchVerifiedFilter
    Inherits FilterOption

    ''' <summary>
    ''' CONST value of the column name to filter.
    ''' </summary>
    ''' <remarks>Instantiating this object, this value alwys is initiated. You don't need to set this.</remarks>
    Public Const BATCH_VERIFY As String = NewSamplesDatabase.TD_BATCHISVERIFIED

End Class ' BatchVerifiedFilter
End Namespace
