''' <summary>
''' Immutable pair of an internal name and the text shown for it; both are set once in the
''' constructor and only read afterwards.
''' </summary>
Public Class CustomNameUI

    Private ReadOnly _name As String
    Private ReadOnly _displayText As String

    Public Sub New(ByVal name As String, ByVal displayText As String)
        _name = name
        _displayText = displayText
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property DisplayText() As String
        Get
            Return _displayText
        End Get
    End Property

End Class
