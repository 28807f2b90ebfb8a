Imports System.Windows.Forms
Imports Galtarix.Shared.Resources

''' <summary>
''' The shortcuts a menu tool can be given, each with its display text. Ctrl+"+" and Ctrl+"-" (also
''' with Shift) can be pressed on the numeric keypad as well: that key code is the alternative.
''' </summary>
Public Class CustomShortcut

    ''' <summary>
    ''' Returns a new array on each call, with the texts of the current UI culture. None comes first.
    ''' </summary>
    Public Shared Function GetShortcutItemList() As CustomKeyCodeUI()
        Dim items As New List(Of CustomKeyCodeUI)
        items.Add(Item(Keys.None, "None"))
        For Each modifier As Keys In {Keys.Control, Keys.Control Or Keys.Shift, Keys.Alt}
            Dim prefix As String = If(modifier = Keys.Alt, "Alt", If(modifier = Keys.Control, "Ctrl", "CtrlShift"))
            For digit As Integer = 0 To 9
                items.Add(Item(modifier Or (Keys.D0 + digit), prefix & digit))
            Next
            If modifier <> Keys.Alt Then
                For letter As Keys = Keys.A To Keys.Z
                    items.Add(Item(modifier Or letter, prefix & letter.ToString()))
                Next
            End If
            For f As Integer = 1 To 12
                items.Add(Item(modifier Or (Keys.F1 + f - 1), prefix & "F" & f))
            Next
        Next
        For f As Integer = 1 To 12
            items.Add(Item(Keys.Shift Or (Keys.F1 + f - 1), "ShiftF" & f))
        Next
        items.Add(Item(Keys.Control Or Keys.Oemplus, "CtrlAdd", Keys.Control Or Keys.Add))
        items.Add(Item(Keys.Control Or Keys.OemMinus, "CtrlSubstract", Keys.Control Or Keys.Subtract))
        items.Add(Item(Keys.Control Or Keys.Insert, "CtrlIns"))
        items.Add(Item(Keys.Control Or Keys.Delete, "CtrlDel"))
        items.Add(Item(Keys.Control Or Keys.Home, "CtrlHome"))
        items.Add(Item(Keys.Control Or Keys.End, "CtrlEnd"))
        items.Add(Item(Keys.Control Or Keys.Up, "CtrlUpArrow"))
        items.Add(Item(Keys.Control Or Keys.Down, "CtrlDownArrow"))
        items.Add(Item(Keys.Control Or Keys.Shift Or Keys.Oemplus, "CtrlShiftAdd", Keys.Control Or Keys.Shift Or Keys.Add))
        items.Add(Item(Keys.Control Or Keys.Shift Or Keys.OemMinus, "CtrlShiftSubtract", Keys.Control Or Keys.Shift Or Keys.Subtract))
        items.Add(Item(Keys.Control Or Keys.Shift Or Keys.Home, "CtrlShiftHomeArrow"))
        items.Add(Item(Keys.Control Or Keys.Shift Or Keys.End, "CtrlShiftEndArrow"))
        items.Add(Item(Keys.Control Or Keys.Shift Or Keys.Left, "CtrlShiftLeftArrow"))
        items.Add(Item(Keys.Control Or Keys.Shift Or Keys.Right, "CtrlShiftRightArrow"))
        items.Add(Item(Keys.Shift Or Keys.Insert, "ShiftIns"))
        items.Add(Item(Keys.Shift Or Keys.Delete, "ShiftDel"))
        items.Add(Item(Keys.Alt Or Keys.Back, "AltBksp"))
        items.Add(Item(Keys.Alt Or Keys.Home, "AltHome"))
        items.Add(Item(Keys.Alt Or Keys.End, "AltEnd"))
        items.Add(Item(Keys.Alt Or Keys.Left, "AltLeftArrow"))
        items.Add(Item(Keys.Alt Or Keys.Right, "AltRightArrow"))
        items.Add(Item(Keys.Alt Or Keys.Up, "AltUpArrow"))
        items.Add(Item(Keys.Alt Or Keys.Down, "AltDownArrow"))
        Return items.ToArray()
    End Function

    ''' <summary>
    ''' The keypad form of a shortcut, or Shortcut.None when it has none.
    ''' </summary>
    Public Shared Function GetAlternativeKeyCode(ByVal keyCode As Integer) As Shortcut
        For Each shortcutItem As CustomKeyCodeUI In GetShortcutItemList()
            If shortcutItem.Keycode = keyCode Then
                Return CType(shortcutItem.AlternativeKeyCode, Shortcut)
            End If
        Next
        Return Shortcut.None
    End Function

    ''' <summary>
    ''' The shortcut whose keypad form was pressed, or Shortcut.None when the keys are no such form.
    ''' </summary>
    Public Shared Function GetKeyCodeByAlternative(ByVal alternativeKeyCode As Integer) As Shortcut
        For Each shortcutItem As CustomKeyCodeUI In GetShortcutItemList()
            If alternativeKeyCode <> 0 AndAlso shortcutItem.AlternativeKeyCode = alternativeKeyCode Then
                Return CType(shortcutItem.Keycode, Shortcut)
            End If
        Next
        Return Shortcut.None
    End Function

    Private Shared Function Item(ByVal keyCode As Keys, ByVal name As String, Optional ByVal alternativeKeyCode As Keys = Keys.None) As CustomKeyCodeUI
        Return New CustomKeyCodeUI(CInt(keyCode), CInt(alternativeKeyCode), CustomKeyCodeUI_lng.ResourceManager.GetString("Shortcut" & name, CustomKeyCodeUI_lng.Culture))
    End Function

End Class
