' Exposes selected settings of an AnnotationProvider as a designer action list, the smart-tag
' panel a design surface shows for the component. Each property reads straight from the wrapped
' provider but writes through setControllProperty, which looks up the provider's property
' descriptor by name. The constructor must run first so that the provider reference is in place.
Imports System.ComponentModel.Design
Imports Galtarix.Annotations.Components

Namespace Design
    Public Class AnnotationProviderActionList
        Inherits DesignerActionList

        Private colUserControl As AnnotationProvider
        Private designerActionUISvc As DesignerActionUIService = Nothing

        Public Sub New(component As System.ComponentModel.IComponent)
            MyBase.New(component)
            ' TryCast leaves colUserControl Nothing when the component is not an
            ' AnnotationProvider. Every property below dereferences it, so this list only works
            ' for that type.
            colUserControl = TryCast(component, AnnotationProvider)
            designerActionUISvc = TryCast(GetService(GetType(DesignerActionUIService)), DesignerActionUIService)
        End Sub

        Public Property BackgroundColor() As Color
            Get
                Return colUserControl.AnnotationBackColor
            End Get
            Set(value As Color)
                ' Writing through the descriptor lets the design host see the change, so it is
                ' serialized and can be undone. Assigning colUserControl.AnnotationBackColor
                ' directly would not do this.
                setControllProperty("AnnotationBackColor", value)
            End Set

        End Property

        Public Property ForegroundColor() As Color
            Get
                Return colUserControl.AnnotationForeColor
            End Get
            Set(value As Color)
                setControllProperty("AnnotationForeColor", value)
            End Set

        End Property

        Public Property AnnotationWidth() As Integer
            Get
                Return colUserControl.AnnotationWidth
            End Get
            Set(value As Integer)
                setControllProperty("AnnotationWidth", value)
            End Set

        End Property

        Public Property AnnotationPointerSize() As Integer
            Get
                Return colUserControl.AnnotationPointerSize
            End Get
            Set(value As Integer)
                setControllProperty("AnnotationPointerSize", value)
            End Set

        End Property

        Public Property AnnotationHeight() As Integer
            Get
                Return colUserControl.AnnotationHeight
            End Get
            Set(value As Integer)
                setControllProperty("AnnotationHeight", value)
            End Set

        End Property

        Public Property Enabled As Boolean
            Get
                Return colUserControl.Enabled
            End Get
            Set(value As Boolean)
                setControllProperty("Enabled", value)
            End Set

        End Property

        Public Property AllowMultiSelection As Boolean
            Get
                Return colUserControl.AllowMultiSelection
            End Get
            Set(value As Boolean)
                setControllProperty("AllowMultiSelection", value)
            End Set

        End Property

        ''' <summary>
        ''' The panel name differs from the provider member it edits: this property maps to
        ''' DrawContextMenues.
        ''' </summary>
        Public Property ContextMenues As Boolean
            Get
                Return colUserControl.DrawContextMenues
            End Get
            Set(value As Boolean)
                setControllProperty("DrawContextMenues", value)
            End Set

        End Property

        Public Property Viewer As Galtarix.Memphis.Viewer.AxMpsViewer
            Get
                Return colUserControl.Viewer
            End Get
            Set(value As Galtarix.Memphis.Viewer.AxMpsViewer)
                setControllProperty("Viewer", value)
            End Set

        End Property

        ''' <summary>
        ''' p must match a public property name on the provider exactly. An unknown name gives
        ''' Nothing from the descriptor collection, and the SetValue call then throws. value is
        ''' passed as Object and must fit the target property's type.
        ''' </summary>
        Private Sub setControllProperty(p As String, value As Object)
            ComponentModel.TypeDescriptor.GetProperties(colUserControl)(p).SetValue(colUserControl, value)
        End Sub

    End Class
End Namespace
