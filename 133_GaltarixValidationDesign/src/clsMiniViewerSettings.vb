Imports Galtarix.Cascade.Project
Imports Galtarix.Shared

''' <summary>
''' Property-grid wrapper for a mini viewer. Only Anchoring is editable here, because Location and
''' Size are read-only and FieldName has no setter.
''' </summary>
Public Class clsMiniViewerSettings
    Inherits GlobalizedObject

    Private _fieldName As String

    ''' <summary>
    ''' Gets the name of the field.
    ''' </summary>
    ''' <value>The name of the field.</value>
    <GlobalizedPropertyAttribute("FieldName", Cat:="KatMisc", Description:="FieldNameDescription")>
    Public ReadOnly Property FieldName As String
        Get
            Return _fieldName
        End Get
    End Property

    Private _location As Drawing.Point

    ''' <summary>
    ''' Gets or sets the location.
    ''' </summary>
    ''' <value>The location.</value>
    <GlobalizedPropertyAttribute("Location", Cat:="KatMisc", Description:="LocationDescription")>
    <ComponentModel.ReadOnly(True)>
    Public Property Location As Drawing.Point
        Get
            Return _location
        End Get
        Set(Value As Drawing.Point)
            _location = Value
        End Set
    End Property

    Private _size As Drawing.Size

    ''' <summary>
    ''' Gets or sets the size.
    ''' </summary>
    ''' <value>The size.</value>
    <GlobalizedPropertyAttribute("Size", Cat:="KatMisc", Description:="SizeDescription")>
    <ComponentModel.ReadOnly(True)>
    Public Property Size As Drawing.Size
        Get
            Return _size
        End Get
        Set(Value As Drawing.Size)
            _size = Value
        End Set
    End Property

    Private _anchorStyle As AnchorStyles
    Private _validationViewer As ValViewer

    ''' <summary>
    ''' Initializes a new instance of the <see cref="clsMiniViewerSettings"/> class.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Takes the viewer's field name, place and anchoring from the stored viewer and its designer
    ''' control.
    ''' </summary>
    Public Sub InitFromValidationViewer(ByVal cscValidationViewer As CscValidationViewer, ByVal oViewer As ValViewer)
        _validationViewer = oViewer
        _fieldName = cscValidationViewer.FieldName
        _location = oViewer.Location
        _size = oViewer.Size
        _anchorStyle = CType(cscValidationViewer.Anchoring, AnchorStyles)
        SetResourceManager(My.Resources.clsMiniViewerSettings_lng.ResourceManager)
    End Sub


    ''' <summary>
    ''' Gets or sets the anchoring.
    ''' </summary>
    ''' <value>The anchoring.</value>
    <GlobalizedPropertyAttribute("Anchoring", Cat:="KatMisc", Description:="AnchoringDescription")>
    Public Property Anchoring As System.Windows.Forms.AnchorStyles
        Get
            Return _anchorStyle
        End Get
        Set(Value As System.Windows.Forms.AnchorStyles)
            _anchorStyle = Value
            ' The anchoring goes both to the viewer's settings object and to the designer
            ' control's Anchor, so the control reflects the new value immediately.
            _validationViewer.GetValidationViewer().Anchoring = Value
            _validationViewer.Anchor = Value
        End Set
    End Property
End Class
