''' <summary>
''' One row of the hotkey grid: a menu, one of its tools and the shortcut and hotkey codes assigned
''' to it (0 for none). IsFirst marks the first row of a menu, IsCustom the rows of the custom menu.
''' </summary>
Public Class CustomKeyCodeUIRow

    Public Sub New(ByVal menuName As String, ByVal toolName As String, ByVal shortcutKeyCode As Integer, ByVal hotkeyKeyCode As Integer, Optional ByVal isCustom As Boolean = False)
        Me.MenuName = menuName
        Me.ToolName = toolName
        Me.ShortcutKeyCode = shortcutKeyCode
        Me.HotkeyKeyCode = hotkeyKeyCode
        Me.IsCustom = isCustom
    End Sub

    Public Property MenuName As String
    Public Property ToolName As String
    Public Property ShortcutKeyCode As Integer
    Public Property HotkeyKeyCode As Integer
    Public ReadOnly Property IsCustom As Boolean
    Public Property IsFirst As Boolean
    Public Property IsUpgraded As Boolean

End Class
