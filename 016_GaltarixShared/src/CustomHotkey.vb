Imports System.Windows.Forms
Imports Galtarix.Shared.Resources

''' <summary>
''' The single keys a menu tool can be given as its hotkey, each with its display text.
''' </summary>
Public Class CustomHotkey

    ''' <summary>
    ''' Returns a new array on each call, with the texts of the current UI culture. None comes first.
    ''' </summary>
    Public Shared Function GetHotkeyItemList() As CustomKeyCodeUI()
        Dim items As New List(Of CustomKeyCodeUI)
        Dim keyNames As String() = {"None", "Enter", "Space", "Back", "Insert", "Delete", "Home", "End", "PageUp", "PageDown", "Left", "Up", "Right", "Down"}
        Dim keyCodes As Keys() = {Keys.None, Keys.Enter, Keys.Space, Keys.Back, Keys.Insert, Keys.Delete, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Left, Keys.Up, Keys.Right, Keys.Down}
        For i As Integer = 0 To keyCodes.Length - 1
            items.Add(New CustomKeyCodeUI(CInt(keyCodes(i)), CustomKeyCodeUI_lng.ResourceManager.GetString("Hotkey" & keyNames(i), CustomKeyCodeUI_lng.Culture)))
        Next
        For f As Integer = 1 To 12
            items.Add(New CustomKeyCodeUI(CInt(Keys.F1 + f - 1), CustomKeyCodeUI_lng.ResourceManager.GetString("HotkeyF" & f, CustomKeyCodeUI_lng.Culture)))
        Next
        Return items.ToArray()
    End Function

End Class
