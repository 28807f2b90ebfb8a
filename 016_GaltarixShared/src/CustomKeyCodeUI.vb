''' <summary>
''' Immutable description of a keyboard key for the UI: a key code, an optional second key code and
''' the text shown for it, all fixed at construction and exposed only through read-only properties.
''' </summary>
Public Class CustomKeyCodeUI

    Private ReadOnly _keycode As Integer
    Private ReadOnly _alternativeKeyCode As Integer
    Private ReadOnly _displayText As String

    Public Sub New(ByVal keycode As Integer, ByVal alternativeKeyCode As Integer, ByVal displayText As String)
        _keycode = keycode
        _alternativeKeyCode = alternativeKeyCode
        _displayText = displayText
    End Sub

    ''' <summary>
    ''' AlternativeKeyCode stays at the Integer default of 0 when this constructor is used.
    ''' </summary>
    Public Sub New(ByVal keycode As Integer, ByVal displayText As String)
        _keycode = keycode
        _displayText = displayText
    End Sub

    Public ReadOnly Property Keycode() As Integer
        Get
            Return _keycode
        End Get
    End Property

    Public ReadOnly Property AlternativeKeyCode() As Integer
        Get
            Return _alternativeKeyCode
        End Get
    End Property

    Public ReadOnly Property DisplayText() As String
        Get
            Return _displayText
        End Get
    End Property

End Class
