' Stand-in for Galtarix.Capture.SDK.Data of the capture host's runtime SDK: a data element of a batch's runtime or setup
' data (the batch, its folders, documents, pages, index fields, tables, batch fields, history entries, custom storage
' strings, and the batch class, document class, folder class and form type definitions) and a list of such elements.
' The host hands them out as COM objects; their lists count from 1. Also the lists with which a module writes the
' index fields of a document in one step (bulk update).
Namespace Galtarix.Capture.SDK.Data

    <ComImport(), Guid("20DBE1A9-D687-5583-8AC5-018A0332EB6B"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IACDataElement
        ''' <summary>The element's name (Batch, Document, IndexField, ...).</summary>
        ReadOnly Property ElementName As String
        ''' <summary>An attribute's value; "" where the element has no such attribute. Setting it adds or changes it.</summary>
        Property AttributeValue(name As String) As String
        Function AttributeExists(name As String) As Boolean
        ''' <summary>The first child of that name; a list element (Documents, Pages, IndexFields, ...) that the element
        ''' does not hold yet is made empty.</summary>
        Function FindChildElementByName(name As String) As IACDataElement
        Function FindChildElementsByName(name As String) As IACDataElementCollection
        ''' <summary>The first child of that name whose attribute has that value, or Nothing.</summary>
        Function FindChildElementByAttribute(name As String, attributeName As String, attributeValue As String) As IACDataElement
        Function CreateChildElement(name As String) As IACDataElement
        ''' <summary>A new child that gets the given GUID (as its PageGUID, BatchDocGUID or FolderGUID).</summary>
        Function CreateChildElement2(name As String, guid As String) As IACDataElement
        ''' <summary>Moves the element to the front of the given list element.</summary>
        Sub MoveToFront(parent As IACDataElement)
        Sub MoveToBack(parent As IACDataElement)
        ''' <summary>Moves the element in front of the given element, into that one's list.</summary>
        Sub MoveElementBefore(element As IACDataElement)
        Sub Delete()
        ''' <summary>Sets the attributes that each entry of the list holds on the child of the named list element that
        ''' the entry names (Name, and for a table cell TableName and RowNumber).</summary>
        Sub BulkUpdate(listName As String, entries As IBulkUpdateDataColl)
    End Interface

    <ComImport(), Guid("D5EB90A2-0467-5069-B51E-3507BD0E4394"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IACDataElementCollection
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IACDataElement
    End Interface

    <ComImport(), Guid("BEC0E3A4-05F1-5D87-9C71-C8885BCCF95B"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface INameValuePair
        Property Name As String
        Property Value As String
    End Interface

    <ComImport(), Guid("5FF17E0B-5D23-539F-AD9B-2C62AEF3C39F"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IAttributeValueColl
        Sub Add(pair As INameValuePair)
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As INameValuePair
    End Interface

    <ComImport(), Guid("D1B28653-20FE-5CFE-AB97-E4C80F261EE6"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IBulkUpdateDataColl
        Sub Add(attributes As IAttributeValueColl)
        Function Count() As Integer
        Default ReadOnly Property Item(index As Integer) As IAttributeValueColl
    End Interface

    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Public Class NameValuePair
        Implements INameValuePair
        Public Property Name As String Implements INameValuePair.Name
        Public Property Value As String Implements INameValuePair.Value
    End Class

    ''' <summary>The attributes of one element for a bulk update; Item counts from 1.</summary>
    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Public Class AttributeValueColl
        Implements IAttributeValueColl
        Private ReadOnly _pairs As New List(Of INameValuePair)

        Public Sub Add(pair As INameValuePair) Implements IAttributeValueColl.Add
            _pairs.Add(pair)
        End Sub

        Public ReadOnly Property Count As Integer Implements IAttributeValueColl.Count
            Get
                Return _pairs.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As INameValuePair Implements IAttributeValueColl.Item
            Get
                Return _pairs(index - 1)
            End Get
        End Property
    End Class

    ''' <summary>The entries of a bulk update; Item counts from 1.</summary>
    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Public Class BulkUpdateDataColl
        Implements IBulkUpdateDataColl
        Private ReadOnly _entries As New List(Of IAttributeValueColl)

        Public Sub Add(attributes As IAttributeValueColl) Implements IBulkUpdateDataColl.Add
            _entries.Add(attributes)
        End Sub

        Public Function Count() As Integer Implements IBulkUpdateDataColl.Count
            Return _entries.Count
        End Function

        Default Public ReadOnly Property Item(index As Integer) As IAttributeValueColl Implements IBulkUpdateDataColl.Item
            Get
                Return _entries(index - 1)
            End Get
        End Property
    End Class

End Namespace
