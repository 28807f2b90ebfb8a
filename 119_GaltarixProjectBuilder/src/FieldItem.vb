''' <summary>
''' Pairs a FieldRenderer with its caption as one entry of the FieldChooser dialog's checked list.
''' ToString returns the caption, which the list box displays, and ShowDialog reads FieldRenderer
''' back on OK.
''' </summary>
Public Class FieldItem
    Private ReadOnly _fieldRenderer As FieldRenderer
    Private ReadOnly _displayName As String

    Public Sub New(ByVal displayName As String, ByVal fieldRenderer As FieldRenderer)
        _displayName = displayName
        _fieldRenderer = fieldRenderer
    End Sub

    Public ReadOnly Property DisplayName() As String
        Get
            Return _displayName
        End Get
    End Property

    Public ReadOnly Property FieldRenderer() As FieldRenderer
        Get
            Return _fieldRenderer
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return _displayName
    End Function
End Class
