''' <summary>
''' Simple record pairing a menu name and tool name with an integer key code.
''' </summary>
Public Class CustomKeycode

    Public Menu As String
    Public Tool As String
    Public KeyCode As Integer

    Public Sub New()

    End Sub

    Public Sub New(ByVal Menu As String, ByVal Tool As String, ByVal KeyCode As Integer)
        Me.Menu = Menu
        Me.Tool = Tool
        Me.KeyCode = KeyCode
    End Sub

End Class
