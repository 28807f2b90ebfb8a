' Stand-in for Galtarix.Capture.AdminModule.InteropServices, the interop of the capture host's admin module: a batch
' class as the admin module hands it to a setup plug-in, with its document classes, form types, folder classes, index
' fields, table definitions and batch fields, and their custom storage strings. Its lists count from 1; a list of
' document classes also finds one by name.
Namespace Galtarix.Capture.AdminModule.InteropServices

    Public Interface IBatchClass
        ReadOnly Property Name As String
        Property CustomStorageString(name As String) As String
        ReadOnly Property DocumentClasses As IDocumentClasses
        ReadOnly Property FolderClasses As IFolderClasses
        ReadOnly Property BatchFields As IBatchFields
    End Interface

    Public Interface IDocumentClass
        ReadOnly Property Name As String
        Property CustomStorageString(name As String) As String
        ReadOnly Property FormTypes As IFormTypes
        ''' <summary>The document class's index fields, those of its tables included.</summary>
        ReadOnly Property IndexFields As IIndexFields
        ReadOnly Property TableDefinitions As ITableDefinitions
    End Interface

    Public Interface IFormType
        ReadOnly Property Name As String
        Property CustomStorageString(name As String) As String
    End Interface

    Public Interface IFolderClass
        ReadOnly Property Name As String
        Property CustomStorageString(name As String) As String
        ReadOnly Property IndexFields As IIndexFields
    End Interface

    Public Interface IIndexField
        ReadOnly Property Name As String
        ReadOnly Property Verify As Boolean
    End Interface

    Public Interface ITableDefinition
        ReadOnly Property Name As String
        ReadOnly Property IndexFields As IIndexFields
    End Interface

    Public Interface IBatchField
        ReadOnly Property Name As String
    End Interface

    Public Interface IDocumentClasses
        ReadOnly Property Count As Integer
        ''' <summary>By position (from 1) or by name.</summary>
        Default ReadOnly Property Item(index As Object) As IDocumentClass
    End Interface

    Public Interface IFolderClasses
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IFolderClass
    End Interface

    Public Interface IFormTypes
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IFormType
    End Interface

    Public Interface IIndexFields
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IIndexField
    End Interface

    Public Interface ITableDefinitions
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As ITableDefinition
    End Interface

    Public Interface IBatchFields
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IBatchField
    End Interface

End Namespace
