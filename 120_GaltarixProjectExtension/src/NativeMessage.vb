Imports System.Runtime.InteropServices

''' <summary>
''' A window message as user32's PeekMessage fills it (MSG), for dlgEditDocument's flushing of
''' pending mouse messages.
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Friend Structure NativeMessage
    Public hWnd As IntPtr
    Public msg As UInteger
    Public wParam As IntPtr
    Public lParam As IntPtr
    Public time As UInteger
    Public pt As System.Drawing.Point
End Structure
