' Part of the capture host's stand-in: a published batch class as the admin module gives it (IBatchClass and what it
' holds), over the batch class's file (see CaptureHost). A custom storage string that is set is published at once.
Imports Galtarix.Capture.AdminModule.InteropServices

Namespace Galtarix.Capture.SDK.Host

    Friend NotInheritable Class AdminBatchClass
        Implements IBatchClass

        Private ReadOnly _name As String
        Friend ReadOnly Setup As DataElement
        Private ReadOnly _element As DataElement

        Friend Sub New(batchClassName As String)
            _name = batchClassName
            Setup = CaptureHost.LoadBatchClass(batchClassName)
            _element = CaptureHost.FindBatchClass(Setup, batchClassName)
        End Sub

        Friend Sub Publish()
            CaptureHost.Locked(Sub() CaptureHost.SaveBatchClass(_name, Setup))
        End Sub

        Private ReadOnly Property Name As String Implements IBatchClass.Name
            Get
                Return _name
            End Get
        End Property

        Private Property CustomStorageString(cssName As String) As String Implements IBatchClass.CustomStorageString
            Get
                Return AdminItem.GetCss(_element, "BatchClass", cssName)
            End Get
            Set(value As String)
                AdminItem.SetCss(_element, "BatchClass", cssName, value)
                Publish()
            End Set
        End Property

        Private ReadOnly Property DocumentClasses As IDocumentClasses Implements IBatchClass.DocumentClasses
            Get
                Return New AdminList(Setup.Child("DocumentClasses").ChildrenNamed("DocumentClass").Select(Function(e) New AdminItem(Me, e, "DocumentClass")))
            End Get
        End Property

        Private ReadOnly Property FolderClasses As IFolderClasses Implements IBatchClass.FolderClasses
            Get
                Return New AdminList(Setup.Child("FolderClasses").ChildrenNamed("FolderClass").Select(Function(e) New AdminItem(Me, e, "FolderClass")))
            End Get
        End Property

        Private ReadOnly Property BatchFields As IBatchFields Implements IBatchClass.BatchFields
            Get
                Return New AdminList(_element.Child("BatchFieldDefinitions").ChildrenNamed("BatchFieldDefinition").Select(Function(e) New AdminItem(Me, e, "")))
            End Get
        End Property

    End Class

    ''' <summary>A document class, form type, folder class, index field, table definition or batch field.</summary>
    Friend NotInheritable Class AdminItem
        Implements IDocumentClass, IFormType, IFolderClass, IIndexField, ITableDefinition, IBatchField

        Private ReadOnly _batchClass As AdminBatchClass
        Private ReadOnly _element As DataElement
        ''' <summary>The kind whose custom storage strings the element holds (DocumentClass, FormType, FolderClass).</summary>
        Private ReadOnly _kind As String
        Private ReadOnly _columns As List(Of DataElement)

        Friend Sub New(batchClass As AdminBatchClass, element As DataElement, kind As String, Optional columns As List(Of DataElement) = Nothing)
            _batchClass = batchClass
            _element = element
            _kind = kind
            _columns = columns
        End Sub

        Friend Shared Function GetCss(element As DataElement, kind As String, cssName As String) As String
            Dim css As DataElement = element.Child(kind & "CustomStorageStrings").ChildrenNamed(kind & "CustomStorageString").Find(Function(c) c.GetAttribute("Name") = cssName)
            Return If(css Is Nothing, "", css.GetAttribute("Value"))
        End Function

        Friend Shared Sub SetCss(element As DataElement, kind As String, cssName As String, value As String)
            Dim list As DataElement = element.Child(kind & "CustomStorageStrings")
            Dim css As DataElement = list.ChildrenNamed(kind & "CustomStorageString").Find(Function(c) c.GetAttribute("Name") = cssName)
            If css Is Nothing Then
                css = list.Add(New DataElement(kind & "CustomStorageString"))
                css.SetAttribute("Name", cssName)
            End If
            css.SetAttribute("Value", value)
        End Sub

        Private ReadOnly Property Name As String Implements IDocumentClass.Name, IFormType.Name, IFolderClass.Name, IIndexField.Name, ITableDefinition.Name, IBatchField.Name
            Get
                Return _element.GetAttribute("Name")
            End Get
        End Property

        Private Property CustomStorageString(cssName As String) As String Implements IDocumentClass.CustomStorageString, IFormType.CustomStorageString, IFolderClass.CustomStorageString
            Get
                Return GetCss(_element, _kind, cssName)
            End Get
            Set(value As String)
                SetCss(_element, _kind, cssName, value)
                _batchClass.Publish()
            End Set
        End Property

        Private ReadOnly Property Verify As Boolean Implements IIndexField.Verify
            Get
                Return _element.GetAttribute("Verify") = "1"
            End Get
        End Property

        Private ReadOnly Property FormTypes As IFormTypes Implements IDocumentClass.FormTypes
            Get
                Return New AdminList(_element.Child("FormTypes").ChildrenNamed("FormType").Select(Function(e) New AdminItem(_batchClass, e, "FormType")))
            End Get
        End Property

        Private ReadOnly Property Definitions As List(Of DataElement)
            Get
                Return If(_columns, _element.Child("IndexFieldDefinitions").ChildrenNamed("IndexFieldDefinition"))
            End Get
        End Property

        Private ReadOnly Property IndexFields As IIndexFields Implements IDocumentClass.IndexFields, IFolderClass.IndexFields, ITableDefinition.IndexFields
            Get
                Return New AdminList(Definitions.Select(Function(e) New AdminItem(_batchClass, e, "")))
            End Get
        End Property

        Private ReadOnly Property TableDefinitions As ITableDefinitions Implements IDocumentClass.TableDefinitions
            Get
                Dim tables As New List(Of AdminItem)
                For Each tableName In Definitions.Select(Function(d) d.GetAttribute("TableName")).Where(Function(t) t <> "").Distinct()
                    Dim table As New DataElement("TableDefinition")
                    table.SetAttribute("Name", tableName)
                    tables.Add(New AdminItem(_batchClass, table, "", Definitions.FindAll(Function(d) d.GetAttribute("TableName") = tableName)))
                Next
                Return New AdminList(tables)
            End Get
        End Property

    End Class

    Friend NotInheritable Class AdminList
        Implements IDocumentClasses, IFolderClasses, IFormTypes, IIndexFields, ITableDefinitions, IBatchFields

        Private ReadOnly _items As List(Of AdminItem)

        Friend Sub New(items As IEnumerable(Of AdminItem))
            _items = items.ToList()
        End Sub

        Private ReadOnly Property Count As Integer Implements IDocumentClasses.Count, IFolderClasses.Count, IFormTypes.Count, IIndexFields.Count, ITableDefinitions.Count, IBatchFields.Count
            Get
                Return _items.Count
            End Get
        End Property

        Private ReadOnly Property DocumentClass(index As Object) As IDocumentClass Implements IDocumentClasses.Item
            Get
                If TypeOf index Is String Then Return _items.Find(Function(i) DirectCast(i, IDocumentClass).Name = CStr(index))
                Return _items(CInt(index) - 1)
            End Get
        End Property

        Private ReadOnly Property FolderClass(index As Integer) As IFolderClass Implements IFolderClasses.Item
            Get
                Return _items(index - 1)
            End Get
        End Property

        Private ReadOnly Property FormType(index As Integer) As IFormType Implements IFormTypes.Item
            Get
                Return _items(index - 1)
            End Get
        End Property

        Private ReadOnly Property IndexField(index As Integer) As IIndexField Implements IIndexFields.Item
            Get
                Return _items(index - 1)
            End Get
        End Property

        Private ReadOnly Property TableDefinition(index As Integer) As ITableDefinition Implements ITableDefinitions.Item
            Get
                Return _items(index - 1)
            End Get
        End Property

        Private ReadOnly Property BatchField(index As Integer) As IBatchField Implements IBatchFields.Item
            Get
                Return _items(index - 1)
            End Get
        End Property

    End Class

End Namespace
