Public Class Keyboard
    Private Shared VK_SHIFT As Integer = &H10 ' Constant for the SHIFT key
    Private Shared VK_CONTROL As Integer = &H11 ' Constant for the CONTROL key
    Private Shared VK_MENU As Integer = &H12 ' Constant for the ALT key
    Private Shared VK_INSERT As Integer = &H2D ' Constant for the INSERT key

    Private Declare Function GetKeyState Lib "User32" (ByVal nVirtKey As Integer) As Short

    'control key pressed
    Public Shared Function CtrlKeyPressed() As Boolean
        Dim CtrlKey As Short
        CtrlKey = GetKeyState(VK_CONTROL)
        If CtrlKey < 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    'Shift key pressed
    Public Shared Function ShiftKeyPressed() As Boolean
        Dim ShiftKey As Short
        ShiftKey = GetKeyState(VK_SHIFT)
        If ShiftKey < 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    'Alt key pressed
    Public Shared Function AltKeyPressed() As Boolean
        Dim AltKey As Short
        AltKey = GetKeyState(VK_MENU)
        If AltKey < 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    'insert Key pressed
    Public Shared Function InsertKeyPressed() As Boolean
        Dim InsertKey As Short
        InsertKey = GetKeyState(VK_INSERT)
        If InsertKey > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
