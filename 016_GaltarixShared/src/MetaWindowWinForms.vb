' Adapts a WinForms Form to IMetaWindow. SetOwnerFor makes the wrapped form the child's owner and
' does nothing if the wrapper was built with Nothing. Both cursor methods have empty bodies.
Imports System.Windows.Forms

Public Class MetaWindowWinForms
    Implements IMetaWindow

Private WinForms_Window As Form = Nothing

    Public Sub New(ByVal Form As Form)
        WinForms_Window = Form
    End Sub

    Public Sub SetOwnerFor(ByVal child As Form) Implements IMetaWindow.SetOwnerFor
        If WinForms_Window IsNot Nothing Then
            child.Owner = WinForms_Window
        End If
    End Sub

    Public Sub StoreMouseCursor() Implements IMetaWindow.StoreMouseCursor
    End Sub

    Public Sub RestoreMouseCursor() Implements IMetaWindow.RestoreMouseCursor
    End Sub
End Class
