' Stand-in for the maker's Galtarix.Validation.GaltarixPanel: the scrolling panel that holds a form's fields and
' labels, on a plain Panel that paints without flicker.
Public Class GaltarixPanel
    Inherits Panel

    Public Sub New()
        DoubleBuffered = True
    End Sub

End Class
