' Supports editing and code serialization of per-property display settings. PropertyCommand holds
' a property name with Visible and RReadOnly flags. PropertyCommandConverter tells the designer
' serializer to recreate one by calling its three-argument constructor, and PropertyCommands
' stores them keyed by name, with a lookup that yields Nothing for unknown names. CommandComparer
' orders objects case-insensitively by their ToString text, which for PropertyCommand is its Name.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Collections

Public Class CommandComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Case-insensitive, so "width" and "Width" compare as 0, and "size" sorts before "Width".
        Return String.Compare(x.ToString, y.ToString, True)
    End Function
End Class

Public Class CustomCommandsCollectionEditor
    Inherits CollectionEditor

    Public Sub New()
        MyBase.New(GetType(Collection))
    End Sub

#Region "MODIFIED AREA"
    Protected Overrides Function CreateCollectionForm() As CollectionEditor.CollectionForm
        Return MyBase.CreateCollectionForm()
    End Function
#End Region
End Class

Friend Class PropertyCommandConverter
    Inherits ExpandableObjectConverter

    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        If destinationType Is GetType(InstanceDescriptor) Then
            Return True
        End If
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(InstanceDescriptor) Then
            ' The argument order Name, Visible, RReadOnly must match the constructor's (name,
            ' isVisible, isReadOnly) parameters; the final True marks the description as complete,
            ' so no further property assignments are emitted for the object.
            Return New InstanceDescriptor(GetType(PropertyCommand).GetConstructor(New System.Type() {GetType(System.String), GetType(System.Boolean), GetType(System.Boolean)}), New Object() {DirectCast(value, PropertyCommand).Name, DirectCast(value, PropertyCommand).Visible, DirectCast(value, PropertyCommand).RReadOnly}, True)
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class

<TypeConverter(GetType(PropertyCommandConverter))> _
Public Class PropertyCommand
    Private _readOnly As Boolean = False
    Private _visible As Boolean = True
    ''' <summary>
    ''' Every constructor overwrites this initializer, and the value cannot change afterwards.
    ''' </summary>
    Private ReadOnly _name As String = "Property Command"

    <Category("Property Name")> _
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    <Category("Visibility")> _
    Public Property RReadOnly() As Boolean
        Get
            Return _readOnly
        End Get
        Set(ByVal value As Boolean)
            _readOnly = value
        End Set
    End Property

    <Category("Visibility")> _
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            _visible = value
        End Set
    End Property

    Public Sub New(ByVal propertyName As String)
        ' Shorthand for a visible, writable command.
        MyClass.New(propertyName, True, False)
    End Sub

    Public Sub New(ByVal name As String, ByVal isVisible As Boolean, ByVal isReadOnly As Boolean)
        _name = name
        _readOnly = isReadOnly
        _visible = isVisible
    End Sub

    Public Overrides Function ToString() As String
        Return _name
    End Function
End Class

Public Class PropertyCommands
    Inherits Dictionary(Of String, PropertyCommand)

    Public Overloads Sub Add(ByVal pc As PropertyCommand)
        ' Keys by pc.Name with the dictionary's default, case-sensitive comparer; adding a second
        ' command with the same name throws ArgumentException.
        MyBase.Add(pc.Name, pc)
    End Sub

    ''' <summary>
    ''' Declared Default, so commands(name) goes through this lookup and returns Nothing for an
    ''' absent name instead of throwing KeyNotFoundException.
    ''' </summary>
    Public Default ReadOnly Property ItemByName(ByVal name As String) As PropertyCommand
        Get
            If ContainsKey(name) = True Then
                Return MyBase.Item(name)
            End If
            Return Nothing
        End Get
    End Property
End Class
