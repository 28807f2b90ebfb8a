Imports System.Collections.Generic
Imports Galtarix.Mailroom.Logger

''' <summary>
''' Input batch filtering data
''' </summary>
<System.Xml.Serialization.XmlRoot("FilterCriteriaList")> _
Public Class BatchFilteringData

    ''' <summary>
    ''' Backing field, so the constructor can set the default without the setter's debug log
    ''' entry.
    ''' </summary>
    Private _enabled As Boolean

    ''' <summary>
    ''' XmlElement without XmlArray writes each criterion as a repeated FilterCriteria element
    ''' directly under FilterCriteriaList, with no wrapper element.
    ''' </summary>
    <System.Xml.Serialization.XmlElement()> _
    Public Property FilterCriteria() As List(Of FilterCriteria)


    ''' <summary>
    ''' Is Filtering feature enabled
    ''' </summary>
    Public Property FilteringEnabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            _enabled = value
            ApplicationLogger.LogDebug("BatchFilteringData", "FilteringEnabled", String.Format("Filtering enabled ? {0}", _enabled))
        End Set
    End Property

    Public Sub New()
        FilterCriteria = New List(Of FilterCriteria)()
        _enabled = False
    End Sub

    ''' <summary>
    ''' Add new filter criteria
    ''' </summary>
    ''' <param name="criteria">filter condition</param>
    Public Sub AddNewFilter(ByVal criteria As FilterCriteria)
        FilterCriteria.Add(criteria)
    End Sub

    ''' <summary>
    ''' Remove all filterCriterias
    ''' </summary>
    Public Sub RemoveAll()
        FilterCriteria.Clear()
    End Sub

    ''' <summary>
    ''' Remove a particular filterCriterias
    ''' </summary>
    ''' <param name="criteria">FilterCriteria to be removed</param>
    Public Sub Remove(ByVal criteria As FilterCriteria)
        ' Removes only the first matching item; a missing item is ignored.
        FilterCriteria.Remove(criteria)
    End Sub

    ''' <summary>
    ''' Remove the filter at the specified index
    ''' </summary>
    ''' <param name="index">the index of the item to be removed. </param>
    Public Sub RemoveAt(ByVal index As Integer)
        ' Throws ArgumentOutOfRangeException when index is negative or not below Count.
        FilterCriteria.RemoveAt(index)
    End Sub
End Class
