''' <summary>
''' Reports live keyboard state through the Win32 GetKeyState call: Ctrl, Shift and Alt count as
''' pressed when the returned short is negative, meaning its high bit is set, while Insert and Caps
''' Lock count as on only when the value is positive.
''' </summary>
Friend Class Keyboard

    '---------------------------------------------------------------------------------
    'Comments: If the function call is al time long, the key is pressed
    '---------------------------------------------------------------------------------

    Private Declare Function GetKeyState Lib "User32" (ByVal nVirtKey As Integer) As Short

    Private Shared VK_SHIFT As Integer = 16
    Private Shared VK_CONTROL As Integer = 17
    Private Shared VK_MENU As Integer = 18

    '  Status of keys
    Private Shared VK_INSERT As Integer = 45
    Private Shared VK_CAPSLOCK As Integer = 20

    Public Shared Function CtrlKeyPressed() As Boolean
        If GetKeyState(VK_CONTROL) < 0 Then
            CtrlKeyPressed = True
        Else
            CtrlKeyPressed = False
        End If
    End Function

    Public Shared Function ShiftKeyPressed() As Boolean
        If GetKeyState(VK_SHIFT) < 0 Then
            ShiftKeyPressed = True
        Else
            ShiftKeyPressed = False
        End If
    End Function

    Public Shared Function AltKeyPressed() As Boolean
        If GetKeyState(VK_MENU) < 0 Then
            AltKeyPressed = True
        Else
            AltKeyPressed = False
        End If
    End Function

    Public Shared Function InsertKeyPressed() As Boolean
        ' A positive value means the low toggle bit is set while the key is not held; while it is
        ' held down the value is negative and this returns False.
        If GetKeyState(VK_INSERT) > 0 Then
            InsertKeyPressed = True
        Else
            InsertKeyPressed = False
        End If
    End Function

    Public Shared Function CapsLockKeyPressed() As Boolean
        CapsLockKeyPressed = GetKeyState(VK_CAPSLOCK) > 0
    End Function
End Class
