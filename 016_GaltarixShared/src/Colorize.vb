Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The colours of the suite's controls, taken from the system colours, so that a control shows the
''' current colour scheme after the system colours changed.
''' </summary>
Public Class Colorize

    ''' <summary>
    ''' Gives the grid's background, headers, row selectors and selected rows the system colours.
    ''' </summary>
    Public Shared Sub RefreshUltraWinGrid(ByVal grid As UltraGrid)
        With grid.DisplayLayout
            .Appearance.BackColor = SystemColors.Window
            .Override.HeaderAppearance.BackColor = SystemColors.Control
            .Override.HeaderAppearance.ForeColor = SystemColors.ControlText
            .Override.RowSelectorAppearance.BackColor = SystemColors.Control
            .Override.SelectedRowAppearance.BackColor = SystemColors.Highlight
            .Override.SelectedRowAppearance.ForeColor = SystemColors.HighlightText
        End With
    End Sub

    ''' <summary>The back colour of the dock managers' splitter bars.</summary>
    Public Shared ReadOnly Property SPLITTER_BACK_COLOR As Color
        Get
            Return SystemColors.Control
        End Get
    End Property

    ''' <summary>Two colours are equal when their alpha, red, green and blue are (whatever their names).</summary>
    Public Shared Function ColorsAreEqual(ByVal color1 As Color, ByVal color2 As Color) As Boolean
        Return color1.ToArgb() = color2.ToArgb()
    End Function

End Class
