''' <summary>
''' Criteria used to filter on a batch field value.
''' </summary>
<Serializable()>
Public Class FilterCriteria

    ''' <summary>
    ''' Defines whether the selection/criteria is enabled or disabled.
    ''' </summary>
    Public Property Enabled As Boolean

    ''' <summary>
    ''' An unique name for the criteria.
    ''' </summary>
    Public Property Name As String = String.Empty

    ''' <summary>
    ''' Specified batch field in which the validation is to be performed for final criteria.
    ''' </summary>
    Public Property BatchField As String = String.Empty

    ''' <summary>
    ''' Type of Operator to be used for validation
    ''' </summary>
    <Xml.Serialization.XmlElement("Operator")>
    Public Property Operater As String = String.Empty

    ''' <summary>
    ''' Value specified by user for criteria, or value returned by plug-in
    ''' </summary>
    Public Property Value As String = String.Empty

    Private _valueList As List(Of String)

    ''' <summary>
    ''' Value list for conditional operators
    ''' </summary>
    <Xml.Serialization.XmlArrayItem("Value")>
    Public Property ValueList As List(Of String)
        Get
            Return _valueList
        End Get
        Set(value As List(Of String))
            _valueList = value
            ' Assigning a list clears Value. Value stays empty until ConcatValueListData rebuilds
            ' it from the list.
            _value = String.Empty
        End Set
    End Property

    ''' <summary>
    ''' Joins ValueList into Value with "; ", so {"A", "B"} gives "A; B". A Nothing list leaves
    ''' Value unchanged, and an empty list sets it to an empty string.
    ''' </summary>
    Public Sub ConcatValueListData()

        If _valueList IsNot Nothing Then

            _value = String.Empty

            For Each val As String In _valueList

                If _value = String.Empty Then

                    _value = val

                Else

                    _value = _value + "; " + val

                End If

            Next

        End If

    End Sub

    Public Sub New()
        ' New criteria start enabled. XmlSerializer also runs this constructor, so an XML document
        ' with no Enabled element keeps True.
        _enabled = True
    End Sub

End Class
