' Stand-in for the capture host's COM library DBLiteOpt (as Galtarix.Capture.DBLiteOpt and as DBLiteOpt): the data
' elements as the host's COM interfaces name them (with their attributes by name), and the lists with which index
' fields are written in one step (bulk update, in Data.vb).
Imports Galtarix.Capture.SDK.Data

Namespace Galtarix.Capture.DBLiteOpt

    <ComImport(), Guid("09F4A58D-89B5-5A24-8B1A-D69FE7DF6E47"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ACDataElement
        Inherits IACDataElement
        ''' <summary>An attribute's value, as AttributeValue.</summary>
        Default Property Item(name As String) As String
        ReadOnly Property Attributes As ACDataAttributes
    End Interface

    <ComImport(), Guid("15C221F4-9F1C-5017-9001-F7954F1A5CC2"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ACDataElementCollection
        Inherits IACDataElementCollection
        Default Shadows ReadOnly Property Item(index As Integer) As ACDataElement
    End Interface

    <ComImport(), Guid("089E5D25-9EB2-567C-825D-7F1B785569A6"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ACDataAttributes
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(name As String) As String
        ''' <summary>The attribute's position from 0, or -1.</summary>
        Function IndexOf(name As String) As Integer
    End Interface

End Namespace

Namespace DBLiteOpt

    <ComImport(), Guid("93B3093B-43FC-5372-B5F2-F6936754BFBB"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ACDataElement
        Inherits Global.Galtarix.Capture.DBLiteOpt.ACDataElement
    End Interface

    <ComImport(), Guid("589F4579-98D5-573A-A48C-0BA3C72BF214"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ACDataElementCollection
        Inherits Global.Galtarix.Capture.DBLiteOpt.ACDataElementCollection
        Default Shadows ReadOnly Property Item(index As Integer) As ACDataElement
    End Interface

End Namespace
