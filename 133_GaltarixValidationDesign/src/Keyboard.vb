''' <summary>
''' Reports keyboard state through the Win32 GetKeyState call, which gives the key state as of the
''' calling thread's last processed input message. Ctrl, Shift and Alt count as pressed when the
''' result is negative, which means its high-order down bit is set.
''' </summary>
Friend Class Keyboard

    Private Declare Function GetKeyState Lib "User32" (ByVal nVirtKey As Int32) As Short

    Private Shared VK_SHIFT As Int32 = &H10   'SHIFT key
    Private Shared VK_CONTROL As Int32 = &H11   'CTRL key
    Private Shared VK_MENU As Int32 = &H12   'ALT key
    Private Shared VK_INSERT As Int32 = &H2D   'INS key
    Private Shared VK_CAPSLOCK As Int32 = &H14   'CAPS LOCK key


    Public Shared Function CtrlKeyPressed() As Boolean
        If GetKeyState(VK_CONTROL) < 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function ShiftKeyPressed() As Boolean
        If GetKeyState(VK_SHIFT) < 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function AltKeyPressed() As Boolean
        If GetKeyState(VK_MENU) < 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function InsertKeyPressed() As Boolean
        ' The result is positive only when the low-order toggle bit is set and the key is not held
        ' down, and the same test applies to Caps Lock.
        Return (GetKeyState(VK_INSERT) > 0)
    End Function
    Public Shared Function CapsLockKeyPressed() As Boolean
        Return (GetKeyState(VK_CAPSLOCK) > 0)
    End Function
End Class
