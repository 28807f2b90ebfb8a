' Holds a set of batch filter criteria and an on/off flag, read and written by XmlSerializer under
' a FilterCriteriaList root. The parameterless constructor starts with an empty list and filtering
' off, and the add and remove methods change that same list in place.
Imports System.Xml.Serialization
Imports Galtarix.Mailroom.Logger

<XmlRoot("FilterCriteriaList")>
Public Class clsKCBatchFilteringData

#Region "private variables"

    Private _filterCriteriaList As List(Of FilterCriteria)
    Private _enabled As Boolean

#End Region

#Region "properties"

    'property that is used for serialization and deserialization of settings
    <XmlElement()>
    Public Property FilterCriteria As List(Of FilterCriteria)
        Get
            Return _filterCriteriaList
        End Get
        Set(ByVal value As List(Of FilterCriteria))
            ' Accepts Nothing, after which AddNewFilter and every remove method throw
            ' NullReferenceException, since they use the list directly.
            _filterCriteriaList = value
        End Set
    End Property

    Public Property FilteringEnabled As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            _enabled = value
            ' Logs every assignment, including any made while deserializing sets this public
            ' property.
            ApplicationLogger.LogDebug("clsKCBatchFilteringData", "FilteringEnabled", String.Format("Filtering enabled ? {0}", _enabled), MethodStartEnd.None)
        End Set
    End Property

#End Region


#Region "constructors"

    Public Sub New()
        ApplicationLogger.LogDebug("clsKCBatchFilteringData", "CTOR", "Initialize KC", MethodStartEnd.Start)
        ' XmlSerializer needs this parameterless constructor, and starting with an empty list
        ' keeps the add and remove methods working on a new instance.
        _filterCriteriaList = New List(Of FilterCriteria)
        _enabled = False
        ApplicationLogger.LogDebug("clsKCBatchFilteringData", "CTOR", "Initialize KC", MethodStartEnd.End)
    End Sub

#End Region

#Region "public functions"

    Public Sub AddNewFilter(ByVal criteria As FilterCriteria)
        _filterCriteriaList.Add(criteria)
    End Sub

    Public Sub RemoveAll()
        _filterCriteriaList.Clear()
    End Sub

    Public Sub Remove(ByVal criteria As FilterCriteria)
        ' Removes only the first item that FilterCriteria's equality matches, and does nothing if
        ' there is no match.
        _filterCriteriaList.Remove(criteria)
    End Sub

    Public Sub RemoveAt(ByVal index As Integer)
        ' Throws ArgumentOutOfRangeException when index is negative or not below the count.
        _filterCriteriaList.RemoveAt(index)
    End Sub

#End Region

End Class
