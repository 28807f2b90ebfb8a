' Part of the capture host's stand-in: a data element of a batch (runtime or setup data) with its attributes and child
' elements, as the host's COM objects IACDataElement / ACDataElement give it, and the lists of elements and attributes.
' Elements of the kinds that the host fills (documents, pages, folders, index fields, tables, batch fields, ...) start
' with the host's attributes; list elements that an element does not hold yet are made on first use. Setting a
' document's form type gives it the index fields and tables of its document class. The batch keeps the elements and
' saves them with it (see HostBatch).
Imports System.Xml.Linq
Imports Galtarix.Capture.SDK.Data
Imports CaptureDBLiteOpt = Galtarix.Capture.DBLiteOpt

Namespace Galtarix.Capture.SDK.Host

    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Friend NotInheritable Class DataElement
        Implements Global.DBLiteOpt.ACDataElement

        Private Const NEW_GUID As String = "{GUID}"

        ''' <summary>The attributes (and their first values) of the elements that the host fills.</summary>
        Private Shared ReadOnly HostAttributes As New Dictionary(Of String, String())(StringComparer.Ordinal) From {
            {"Document", {"FormTypeName", "", "OrderNumber", "0", "Released", "0", "Rejected", "0", "Note", "", "UniqueID", "0", "BatchDocGUID", NEW_GUID}},
            {"Page", {"ImageFile", "", "HorzDpi", "0", "VertDpi", "0", "ColorImage", "0", "Rejected", "0", "Note", "", "PageGUID", NEW_GUID}},
            {"Folder", {"FolderClassName", "", "Indexed", "0", "IndexVerified", "0", "FolderGUID", NEW_GUID}},
            {"IndexField", {"Name", "", "Value", "", "PageNumber", "0", "Confidence", "0", "ZoneLeft", "0", "ZoneTop", "0", "ZoneWidth", "0", "ZoneHeight", "0", "AutoIndexed", "0", "UserChanged", "0"}},
            {"BatchField", {"Name", "", "Value", "", "UserChanged", "0"}},
            {"Table", {"Name", ""}},
            {"BatchModule", {"ModuleID", "", "ExceptionModuleID", "", "SiteGUID", "", "SiteName", "", "Enabled", "1"}}}

        ''' <summary>The attribute that holds the GUID of an element created with one.</summary>
        Private Shared ReadOnly GuidAttributes As New Dictionary(Of String, String)(StringComparer.Ordinal) From {
            {"Document", "BatchDocGUID"}, {"Page", "PageGUID"}, {"Folder", "FolderGUID"}}

        Friend ReadOnly Name As String
        Friend Parent As DataElement
        Friend ReadOnly Children As New List(Of DataElement)
        ''' <summary>The batch that holds the element, set on the root of its data.</summary>
        Friend Batch As HostBatch
        Private ReadOnly _attributes As New List(Of KeyValuePair(Of String, String))

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

    #Region "The host's side"

        ''' <summary>A new element of that kind, with the host's attributes.</summary>
        Friend Shared Function Create(name As String, Optional guid As String = Nothing) As DataElement
            Dim element As New DataElement(name)
            Dim values As String() = Nothing
            If HostAttributes.TryGetValue(name, values) Then
                For i As Integer = 0 To values.Length - 1 Step 2
                    element.SetAttribute(values(i), If(values(i + 1) = NEW_GUID, "{" & System.Guid.NewGuid().ToString().ToUpperInvariant() & "}", values(i + 1)))
                Next
            End If
            Dim guidAttribute As String = Nothing
            If guid IsNot Nothing AndAlso GuidAttributes.TryGetValue(name, guidAttribute) Then element.SetAttribute(guidAttribute, guid)
            Return element
        End Function

        Friend Function GetAttribute(attributeName As String) As String
            For Each attribute In _attributes
                If attribute.Key = attributeName Then Return attribute.Value
            Next
            Return ""
        End Function

        Friend Function HasAttribute(attributeName As String) As Boolean
            Return _attributes.Exists(Function(a) a.Key = attributeName)
        End Function

        Friend Sub SetAttribute(attributeName As String, value As String)
            Dim old As String = GetAttribute(attributeName)
            Dim index As Integer = _attributes.FindIndex(Function(a) a.Key = attributeName)
            Dim attribute As New KeyValuePair(Of String, String)(attributeName, If(value, ""))
            If index < 0 Then _attributes.Add(attribute) Else _attributes(index) = attribute
            If Name = "Document" AndAlso attributeName = "FormTypeName" AndAlso old <> attribute.Value Then
                Dim batch As HostBatch = Owner
                If batch IsNot Nothing Then batch.FormTypeChanged(Me, old)
            End If
        End Sub

        Friend ReadOnly Property AttributeNames As IList(Of String)
            Get
                Return _attributes.Select(Function(a) a.Key).ToList()
            End Get
        End Property

        ''' <summary>The first child of that name; one is made where there is none.</summary>
        Friend Function Child(childName As String) As DataElement
            Dim found As DataElement = Children.Find(Function(c) c.Name = childName)
            If found Is Nothing Then found = Add(Create(childName))
            Return found
        End Function

        Friend Function ChildrenNamed(childName As String) As List(Of DataElement)
            Return Children.FindAll(Function(c) c.Name = childName)
        End Function

        ''' <summary>Adds the element at the end (or at the given place) of the children.</summary>
        Friend Function Add(element As DataElement, Optional index As Integer = -1) As DataElement
            element.Detach()
            element.Parent = Me
            If index < 0 OrElse index > Children.Count Then Children.Add(element) Else Children.Insert(index, element)
            Renumber()
            Return element
        End Function

        Friend Sub Detach()
            If Parent Is Nothing Then Return
            Dim oldParent As DataElement = Parent
            oldParent.Children.Remove(Me)
            Parent = Nothing
            oldParent.Renumber()
        End Sub

        ''' <summary>The documents of a list keep their order numbers 1, 2, ... in list order.</summary>
        Private Sub Renumber()
            If Name <> "Documents" Then Return
            Dim number As Integer = 0
            For Each document In ChildrenNamed("Document")
                number += 1
                document.SetAttribute("OrderNumber", CStr(number))
            Next
        End Sub

        ''' <summary>The batch whose data holds the element.</summary>
        Friend ReadOnly Property Owner As HostBatch
            Get
                Dim element As DataElement = Me
                While element.Parent IsNot Nothing
                    element = element.Parent
                End While
                Return element.Batch
            End Get
        End Property

        ''' <summary>All elements of that name below this one.</summary>
        Friend Function Descendants(elementName As String) As IEnumerable(Of DataElement)
            Return Children.SelectMany(Function(c) If(c.Name = elementName, {c}, Enumerable.Empty(Of DataElement)()).Concat(c.Descendants(elementName)))
        End Function

        Friend Function ToXml() As XElement
            Return New XElement(Name, _attributes.Select(Function(a) New XAttribute(a.Key, a.Value)), Children.Select(Function(c) c.ToXml()))
        End Function

        Friend Shared Function FromXml(xml As XElement) As DataElement
            Dim element As New DataElement(xml.Name.LocalName)
            For Each attribute In xml.Attributes()
                element._attributes.Add(New KeyValuePair(Of String, String)(attribute.Name.LocalName, attribute.Value))
            Next
            For Each xmlChild In xml.Elements()
                Dim childElement As DataElement = FromXml(xmlChild)
                childElement.Parent = element
                element.Children.Add(childElement)
            Next
            Return element
        End Function

    #End Region

    #Region "IACDataElement / ACDataElement"

        Private ReadOnly Property ElementName As String Implements IACDataElement.ElementName
            Get
                Return Name
            End Get
        End Property

        Private Property AttributeValue(attributeName As String) As String Implements IACDataElement.AttributeValue, CaptureDBLiteOpt.ACDataElement.Item
            Get
                Return GetAttribute(attributeName)
            End Get
            Set(value As String)
                SetAttribute(attributeName, value)
            End Set
        End Property

        Private Function AttributeExists(attributeName As String) As Boolean Implements IACDataElement.AttributeExists
            Return HasAttribute(attributeName)
        End Function

        Private ReadOnly Property Attributes As CaptureDBLiteOpt.ACDataAttributes Implements CaptureDBLiteOpt.ACDataElement.Attributes
            Get
                Return Wrap(Of CaptureDBLiteOpt.ACDataAttributes)(New AttributeList(Me))
            End Get
        End Property

        Private Function FindChildElementByName(childName As String) As IACDataElement Implements IACDataElement.FindChildElementByName
            Return Wrap(Of IACDataElement)(Child(childName))
        End Function

        Private Function FindChildElementsByName(childName As String) As IACDataElementCollection Implements IACDataElement.FindChildElementsByName
            Return Wrap(Of IACDataElementCollection)(New ElementList(ChildrenNamed(childName)))
        End Function

        Private Function FindChildElementByAttribute(childName As String, attributeName As String, value As String) As IACDataElement Implements IACDataElement.FindChildElementByAttribute
            Return Wrap(Of IACDataElement)(Children.Find(Function(c) c.Name = childName AndAlso c.GetAttribute(attributeName) = value))
        End Function

        Private Function CreateChildElement(childName As String) As IACDataElement Implements IACDataElement.CreateChildElement
            Return Wrap(Of IACDataElement)(AddNew(childName, Nothing))
        End Function

        Private Function CreateChildElement2(childName As String, guid As String) As IACDataElement Implements IACDataElement.CreateChildElement2
            Return Wrap(Of IACDataElement)(AddNew(childName, guid))
        End Function

        Private Function AddNew(childName As String, guid As String) As DataElement
            Dim element As DataElement = Add(Create(childName, guid))
            Dim batch As HostBatch = Owner
            If batch IsNot Nothing Then batch.ElementCreated(element)
            Return element
        End Function

        Private Sub MoveToFront(list As IACDataElement) Implements IACDataElement.MoveToFront
            Unwrap(Of DataElement)(list).Add(Me, 0)
        End Sub

        Private Sub MoveToBack(list As IACDataElement) Implements IACDataElement.MoveToBack
            Unwrap(Of DataElement)(list).Add(Me)
        End Sub

        Private Sub MoveElementBefore(element As IACDataElement) Implements IACDataElement.MoveElementBefore
            Dim before As DataElement = Unwrap(Of DataElement)(element)
            If before Is Me Then Return
            Detach()
            before.Parent.Add(Me, before.Parent.Children.IndexOf(before))
        End Sub

        Private Sub Delete() Implements IACDataElement.Delete
            Detach()
        End Sub

        Private Sub BulkUpdate(listName As String, entries As IBulkUpdateDataColl) Implements IACDataElement.BulkUpdate
            For i As Integer = 1 To entries.Count()
                Dim pairs As IAttributeValueColl = entries(i)
                Dim values As New Dictionary(Of String, String)
                For j As Integer = 1 To pairs.Count
                    values(pairs(j).Name) = pairs(j).Value
                Next
                Dim list As DataElement = Child(listName)
                Dim tableName As String = Nothing
                If values.TryGetValue("TableName", tableName) AndAlso tableName <> "" Then
                    Dim table As DataElement = Child("Tables").ChildrenNamed("Table").Find(Function(t) t.GetAttribute("Name") = tableName)
                    Dim rows As List(Of DataElement) = If(table Is Nothing, New List(Of DataElement), table.Child("TableRows").ChildrenNamed("TableRow"))
                    Dim row As Integer = CInt(values("RowNumber"))
                    If row < 1 OrElse row > rows.Count Then Throw New COMException("The element has no row " & row & " in table " & tableName & ".")
                    list = rows(row - 1).Child(listName)
                End If
                Dim field As DataElement = list.Children.Find(Function(c) c.GetAttribute("Name") = values("Name"))
                If field Is Nothing Then Throw New COMException("The element has no " & listName & " entry " & values("Name") & ".")
                For Each pair In values
                    If pair.Key <> "Name" AndAlso pair.Key <> "TableName" AndAlso pair.Key <> "RowNumber" Then field.SetAttribute(pair.Key, pair.Value)
                Next
            Next
        End Sub

    #End Region

    End Class

    ''' <summary>A list of data elements, counted from 1.</summary>
    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Friend NotInheritable Class ElementList
        Implements Global.DBLiteOpt.ACDataElementCollection

        Private ReadOnly _elements As List(Of DataElement)

        Friend Sub New(elements As List(Of DataElement))
            _elements = elements
        End Sub

        Private ReadOnly Property Count As Integer Implements IACDataElementCollection.Count
            Get
                Return _elements.Count
            End Get
        End Property

        Private ReadOnly Property Item(index As Integer) As IACDataElement Implements IACDataElementCollection.Item
            Get
                Return Wrap(Of IACDataElement)(_elements(index - 1))
            End Get
        End Property

        Private ReadOnly Property ItemOf(index As Integer) As CaptureDBLiteOpt.ACDataElement Implements CaptureDBLiteOpt.ACDataElementCollection.Item
            Get
                Return Wrap(Of CaptureDBLiteOpt.ACDataElement)(_elements(index - 1))
            End Get
        End Property

        Private ReadOnly Property ElementOf(index As Integer) As Global.DBLiteOpt.ACDataElement Implements Global.DBLiteOpt.ACDataElementCollection.Item
            Get
                Return Wrap(Of Global.DBLiteOpt.ACDataElement)(_elements(index - 1))
            End Get
        End Property

    End Class

    ''' <summary>The attributes of a data element, by name.</summary>
    <ComVisible(True), ClassInterface(ClassInterfaceType.None)>
    Friend NotInheritable Class AttributeList
        Implements CaptureDBLiteOpt.ACDataAttributes

        Private ReadOnly _element As DataElement

        Friend Sub New(element As DataElement)
            _element = element
        End Sub

        Private ReadOnly Property Count As Integer Implements CaptureDBLiteOpt.ACDataAttributes.Count
            Get
                Return _element.AttributeNames.Count
            End Get
        End Property

        Private ReadOnly Property Item(attributeName As String) As String Implements CaptureDBLiteOpt.ACDataAttributes.Item
            Get
                Return _element.GetAttribute(attributeName)
            End Get
        End Property

        Private Function IndexOf(attributeName As String) As Integer Implements CaptureDBLiteOpt.ACDataAttributes.IndexOf
            Return _element.AttributeNames.IndexOf(attributeName)
        End Function

    End Class

End Namespace
