Option Explicit On
Option Strict On

''' <summary>
''' Asked when an imported hotkey file holds a custom menu: Yes takes the file's custom menu in place
''' of the current one (this cannot be undone), No keeps the current custom menu, Cancel stops the
''' import.
''' </summary>
Public Class dlgImportOptions

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
