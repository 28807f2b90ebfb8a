' Presents an object's properties to a property browser with localized text and per-property
' visibility and read-only settings. GlobalizedObject acts as its own type descriptor and wraps
' each reflected PropertyDescriptor in a GlobalizedPropertyDescriptor. That wrapper reads the
' display name, description and category from the ResourceManager given to SetResourceManager,
' keyed by a GlobalizedPropertyAttribute or by names derived from the base descriptor, and it
' takes read-only state from the owner's PropertyCommands. The attribute-filtered GetProperties
' also drops properties whose command is not Visible. SetResourceManager has to come before the
' first GetProperties call, because each wrapper keeps the manager it was built with and the
' unfiltered list is cached.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Resources
Imports System.Reflection

''' <summary>
''' At most one per property. Name is the resource key for the display name, while Description and
''' Cat are optional named arguments holding the keys for the other two texts.
''' </summary>
<AttributeUsage(AttributeTargets.Property, AllowMultiple:=False)> _
Public Class GlobalizedPropertyAttribute
    Inherits Attribute

    Private ReadOnly _resourceName As String = ""
    Private _resourceDescription As String = ""
    Private _resourceCategory As String = ""

    Public Sub New(ByVal resourceName As String)
        _resourceName = resourceName
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _resourceName
        End Get
    End Property

    Public Property Description() As String
        Get
            Return _resourceDescription
        End Get
        Set(ByVal value As String)
            _resourceDescription = value
        End Set
    End Property

    Public Property Cat() As String
        Get
            Return _resourceCategory
        End Get
        Set(ByVal value As String)
            _resourceCategory = value
        End Set
    End Property
End Class

''' <summary>
''' Forwards value handling and type information to the wrapped descriptor and replaces only the
''' display texts and the read-only state.
''' </summary>
Public Class GlobalizedPropertyDescriptor
    Inherits PropertyDescriptor

#Region "Private Fields"

    Private ReadOnly _basePropertyDescriptor As PropertyDescriptor
    Private ReadOnly _instance As GlobalizedObject
    Private ReadOnly _resourceManager As ResourceManager

#End Region

    Public Sub New(ByVal pd As PropertyDescriptor, ByVal resourceManager As ResourceManager, ByVal instance As GlobalizedObject)
        ' MyBase.New(pd) copies the wrapped descriptor's name and attributes into this one.
        MyBase.New(pd)
        _basePropertyDescriptor = pd
        _resourceManager = resourceManager
        _instance = instance
    End Sub

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim resourceName As String = String.Empty
            Dim str As String

            For Each attr As Attribute In _basePropertyDescriptor.Attributes
                ' Matches by simple type name rather than by type; if several attributes matched,
                ' the last one in the collection would win.
                If attr.GetType().Name = "GlobalizedPropertyAttribute" Then
                    Dim gpa As GlobalizedPropertyAttribute = DirectCast(attr, GlobalizedPropertyAttribute)
                    resourceName = gpa.Name
                End If
            Next

            If String.IsNullOrEmpty(resourceName) Then
                ' Without a key, the base display name becomes the key, e.g. a property Width with
                ' no attribute looks up the resource "Width".
                resourceName = _basePropertyDescriptor.DisplayName
            End If

            str = _resourceManager.GetString(resourceName)
            ' VB compares a string with Nothing as if it were empty, so a resource that is missing
            ' or empty falls back to the base display name.
            If str <> Nothing Then
                Return str 'get from resource file
            End If

            Return _basePropertyDescriptor.DisplayName
        End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
        Get
            Dim resourceDescription As String = String.Empty
            For Each attr As Attribute In _basePropertyDescriptor.Attributes
                If attr.GetType().Name = "GlobalizedPropertyAttribute" Then
                    Dim gpa As GlobalizedPropertyAttribute = DirectCast(attr, GlobalizedPropertyAttribute)
                    resourceDescription = gpa.Description
                End If
            Next

            If String.IsNullOrEmpty(resourceDescription) Then
                ' The key is derived from the display name, e.g. Width gives "WidthDescription";
                ' when no resource is found, the description is empty rather than the base one.
                resourceDescription = _basePropertyDescriptor.DisplayName + "Description"
            End If

            Dim str As String = _resourceManager.GetString(resourceDescription)
            If str IsNot Nothing Then
                Return str 'get from resource file
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Category() As String
        Get
            Dim resourceCategory As String = String.Empty
            For Each attr As Attribute In _basePropertyDescriptor.Attributes
                If attr.GetType().Name = "GlobalizedPropertyAttribute" Then
                    Dim gpa As GlobalizedPropertyAttribute = DirectCast(attr, GlobalizedPropertyAttribute)
                    resourceCategory = gpa.Cat
                End If
            Next

            If String.IsNullOrEmpty(resourceCategory) Then
                ' The key is derived from the base category, e.g. a property in category Layout
                ' looks up "LayoutCategory"; an unfound key gives an empty category, not the base
                ' one.
                resourceCategory = _basePropertyDescriptor.Category + "Category"
            End If

            Dim str As String = _resourceManager.GetString(resourceCategory)
            If str IsNot Nothing Then
                Return str
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
        Return _basePropertyDescriptor.CanResetValue(component)
    End Function

    Public Overrides ReadOnly Property ComponentType() As System.Type
        Get
            Return _basePropertyDescriptor.ComponentType
        End Get
    End Property

    Public Overrides Function GetValue(ByVal component As Object) As Object
        Return _basePropertyDescriptor.GetValue(component)
    End Function

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            ' Goes through the PropertyCommands default lookup, which yields Nothing for a
            ' property without a command, so that property keeps the wrapped descriptor's own
            ' read-only state.
            Dim pc As PropertyCommand = _instance.PropertyCommands(Name)
            If pc IsNot Nothing Then
                Return pc.RReadOnly
            Else
                Return _basePropertyDescriptor.IsReadOnly
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType() As System.Type
        Get
            Return _basePropertyDescriptor.PropertyType
        End Get
    End Property

    Public Overrides Sub ResetValue(ByVal component As Object)
        _basePropertyDescriptor.ResetValue(component)
    End Sub

    Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
        ' A Nothing value is dropped without error, so a property cannot be set to Nothing through
        ' this descriptor.
        If value IsNot Nothing Then
            _basePropertyDescriptor.SetValue(component, value)
        End If
    End Sub

    Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
        If component Is Nothing Then
            Return False
        End If

        Return _basePropertyDescriptor.ShouldSerializeValue(component)
    End Function

    Public Overrides ReadOnly Property Name() As String
        Get
            Return _basePropertyDescriptor.Name
        End Get
    End Property
End Class

''' <summary>
''' Base for objects shown in a property browser; it describes its own type, so the browser sees the
''' globalized wrappers instead of the plain reflected properties.
''' </summary>
Public Class GlobalizedObject
    Inherits TypeConverter
    Implements ICustomTypeDescriptor
    Implements ISupportInitialize

    ''' <summary>
    ''' Written by both GetProperties overloads: the filtered one replaces it on each call, so a
    ''' later unfiltered call returns the set the last filtered call built.
    ''' </summary>
    Private _globalizedProps As PropertyDescriptorCollection
    Private _resourceManager As ResourceManager

    Private _propertyCommands As PropertyCommands

    ''' <summary>
    ''' Hidden from the browser, but Content visibility makes the designer serialize the commands
    ''' inside the collection, and ShouldSerializePropertyCommands returning True makes that happen
    ''' even when nothing changed.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property PropertyCommands() As PropertyCommands
        Get
            ' Created on first read, so callers never get Nothing.
            If _propertyCommands Is Nothing Then
                _propertyCommands = New PropertyCommands()
            End If
            Return _propertyCommands
        End Get
    End Property

    Protected Sub FillPropCommColl()
        ' Passing True skips this object's own ICustomTypeDescriptor, which returns the plain
        ' reflected descriptors and avoids a call back into GetProperties.
        Dim coll As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, True)
        For Each prop As PropertyDescriptor In coll
            ' Keeps browsable, non-design-time properties outside the "Property Control" category;
            ' And evaluates all three tests, and since IsBrowsable has passed, each new command
            ' starts visible.
            If Not prop.DesignTimeOnly And prop.IsBrowsable And prop.Category <> "Property Control" Then
                Dim pc As New PropertyCommand(prop.Name, prop.IsBrowsable, prop.IsReadOnly)
                ' Add throws on a name already present; EndInit calls this only when the
                ' collection is empty.
                Me.PropertyCommands.Add(pc)
            End If
        Next
    End Sub


    Public Function ShouldSerializePropertyCommands() As Boolean
        Return True
    End Function

    Public Function GetPropertyCommands() As PropertyCommand()
        Dim coll As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, True)
        ' An upper bound of Count - 1 gives one slot per property, and zero properties give New
        ' PropertyCommand(-1) {}, an empty array; unlike FillPropCommColl, nothing is filtered and
        ' the result is not stored.
        Dim pc As PropertyCommand() = New PropertyCommand(coll.Count - 1) {}
        For i As Integer = 0 To coll.Count - 1
            pc(i) = New PropertyCommand(coll(i).Name, coll(i).IsBrowsable, coll(i).IsReadOnly)
        Next
        Return pc
    End Function

    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        ' Here and in the other pass-through members, True bypasses this object's own descriptor,
        ' so the standard reflected information comes back.
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(ByVal editorBaseType As System.Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(ByVal attributes() As Attribute) As System.ComponentModel.EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        If _globalizedProps Is Nothing Then
            ' A collection built from Nothing is empty and writable, so the wrappers can be added
            ' to it.
            _globalizedProps = New PropertyDescriptorCollection(Nothing)
            Dim coll As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, True)
            For Each property_Descriptor As PropertyDescriptor In coll
                _globalizedProps.Add(New GlobalizedPropertyDescriptor(property_Descriptor, _resourceManager, Me))
            Next
        End If
        Return _globalizedProps
    End Function

    Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        _globalizedProps = New PropertyDescriptorCollection(Nothing)

        Dim coll As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, attributes, True)
        For Each property_Descriptor As PropertyDescriptor In coll
            ' Shows a property when it has no command or its command is Visible; Visible = False
            ' hides it only in this overload, not in the unfiltered one.
            If Me.PropertyCommands(property_Descriptor.Name) Is Nothing OrElse Me.PropertyCommands(property_Descriptor.Name).Visible = True Then
                _globalizedProps.Add(New GlobalizedPropertyDescriptor(property_Descriptor, _resourceManager, Me))
            End If
        Next

        Return _globalizedProps
    End Function


    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

    Public Sub SetResourceManager(ByVal resourceManager As ResourceManager)
        _resourceManager = resourceManager
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        ' Fills only when nothing was added before EndInit, so commands already present are kept
        ' and no duplicate name reaches Add.
        If Me.PropertyCommands.Count = 0 Then
            Me.FillPropCommColl()
        End If
    End Sub
End Class
