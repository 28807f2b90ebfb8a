' Abstracts a window that can own child forms and save and restore the mouse cursor.
Imports System.Windows.Forms

Public Interface IMetaWindow
    Sub SetOwnerFor(ByVal child As Form)
    Sub StoreMouseCursor()
    Sub RestoreMouseCursor()
End Interface
