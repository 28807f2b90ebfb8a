' Designer for AnnotationProvider that attaches the smart-tag action list. Initialize keeps the
' typed component, and ActionLists builds the list collection on first request and returns that
' same instance afterwards.
Imports System.ComponentModel.Design
Imports Galtarix.Annotations.Components

Namespace Design
    Public Class AnnotationProviderDesigner
        Inherits ComponentDesigner

#Region " Overridden Methods "

        Public Overrides Sub Initialize(component As System.ComponentModel.IComponent)
            ' DirectCast throws if the designer is attached to anything other than an
            ' AnnotationProvider.
            m_Component = DirectCast(component, AnnotationProvider)
            MyBase.Initialize(component)
        End Sub

        Public Overrides ReadOnly Property ActionLists() As DesignerActionListCollection
            Get
                If m_actionList Is Nothing Then
                    m_actionList = New DesignerActionListCollection()
                    m_actionList.Add(New AnnotationProviderActionList(Component))
                End If
                Return m_actionList
            End Get
        End Property

#End Region

#Region " Private Members "

        Private m_Component As AnnotationProvider

        Private m_actionList As DesignerActionListCollection

#End Region

    End Class

End Namespace
