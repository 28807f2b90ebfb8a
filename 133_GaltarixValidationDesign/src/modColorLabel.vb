' Picks a label, splitter, trackbar and grid colour palette from the current system active-caption
' colour and publishes it through public Color fields that other code reads when painting.
' RefreshLabelColors compares the caption's exact RGB against four fixed combinations and falls
' back to a default palette for any other value. It caches the caption RGB it last handled, so
' repeated calls do nothing until the system colour changes. Fields filled by RefreshLabelColors
' keep their default Color value until it has run once.
Imports System.Drawing.Drawing2D

Public Module modColorLabel
    ''' <summary>
    ''' All three start at zero; they are only compared once _colorsInitialized is set, so a first
    ''' call while the caption is pure black (0,0,0) still sets the theme colours.
    ''' </summary>
    Private _colorsInitialized As Boolean
    Private _lastActiveCaptionColorRed As Byte
    Private _lastActiveCaptionColorBlue As Byte
    Private _lastActiveCaptionColorGreen As Byte

    ''' <summary>
    ''' Callers can invoke this often, for example on every repaint or system-colour change, because
    ''' an unchanged caption colour returns at once.
    ''' </summary>
    Public Sub RefreshLabelColors()

        ' And evaluates every operand, so all three channels are read on each call. The method
        ' exits only when the flag is set and R, G and B all equal the stored values: with
        ' 0,84,227 stored and still current, nothing is reassigned.
        If _colorsInitialized And _
           _lastActiveCaptionColorRed = SystemColors.ActiveCaption.R And _
           _lastActiveCaptionColorGreen = SystemColors.ActiveCaption.G And _
           _lastActiveCaptionColorBlue = SystemColors.ActiveCaption.B Then Exit Sub

        ' Matching needs exact equality on every channel, so a caption of 139,161,104 skips this
        ' branch and any other branch that doesn't match exactly, ending in the Else palette.
        If SystemColors.ActiveCaption.R = 139 And SystemColors.ActiveCaption.G = 161 And SystemColors.ActiveCaption.B = 105 Then
            ' oliveGreen scheme
            BIG_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(165, 183, 123))
            BIG_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(101, 124, 68))
            SMALL_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(242, 241, 228))
            SMALL_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(218, 218, 170))

            LABEL_BORDER_COL = ColorTranslator.FromOle(RGB(96, 128, 88))
            SPLITTER_BACK_COLOR = ColorTranslator.FromOle(RGB(242, 241, 228))
            TRACKBAR_BACK_COLOR = ColorTranslator.FromOle(RGB(252, 252, 254))
            ULTRAWINGRID_BACKCOLOR = ColorTranslator.FromOle(RGB(165, 183, 123))
            ULTRAWINGRID_BACKCOLOR2 = ColorTranslator.FromOle(RGB(113, 135, 78))
        ElseIf SystemColors.ActiveCaption.R = 192 And SystemColors.ActiveCaption.G = 192 And SystemColors.ActiveCaption.B = 192 Then 'silver scheme
            BIG_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(166, 166, 190))
            BIG_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(114, 113, 147))
            SMALL_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(243, 243, 247))
            SMALL_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(216, 216, 230))

            LABEL_BORDER_COL = ColorTranslator.FromOle(RGB(124, 124, 148))
            SPLITTER_BACK_COLOR = ColorTranslator.FromOle(RGB(243, 243, 247))
            TRACKBAR_BACK_COLOR = ColorTranslator.FromOle(RGB(252, 252, 254))
            ULTRAWINGRID_BACKCOLOR = ColorTranslator.FromOle(RGB(166, 166, 190))
            ULTRAWINGRID_BACKCOLOR2 = ColorTranslator.FromOle(RGB(122, 121, 153))

            ' These assignments replace the grid colours set just above, so this branch ends with
            ' 234,235,243 and 164,163,190 for the grid.
            ULTRAWINGRID_BACKCOLOR = ColorTranslator.FromOle(RGB(234, 235, 243))
            ULTRAWINGRID_BACKCOLOR2 = ColorTranslator.FromOle(RGB(164, 163, 190))
        ElseIf SystemColors.ActiveCaption.R = 10 And SystemColors.ActiveCaption.G = 36 And SystemColors.ActiveCaption.B = 106 Then
            BIG_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(128, 128, 128))
            BIG_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(128, 128, 128))
            SMALL_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(246, 245, 244))
            SMALL_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(214, 210, 202))
            LABEL_BORDER_COL = ColorTranslator.FromOle(RGB(128, 128, 128))
            SPLITTER_BACK_COLOR = ColorTranslator.FromOle(RGB(212, 208, 200))
            ' Taking the system Control colour lets the trackbar follow the system setting instead
            ' of a fixed RGB value.
            TRACKBAR_BACK_COLOR = SystemColors.Control
            ULTRAWINGRID_BACKCOLOR = ColorTranslator.FromOle(RGB(94, 106, 151))
            ULTRAWINGRID_BACKCOLOR2 = ColorTranslator.FromOle(RGB(14, 28, 93))
        ElseIf SystemColors.ActiveCaption.R = 0 And SystemColors.ActiveCaption.G = 84 And SystemColors.ActiveCaption.B = 227 Then
            'Blue XP scheme
            BIG_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(86, 132, 212))
            BIG_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(16, 68, 157))
            SMALL_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(196, 218, 250))
            SMALL_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(160, 191, 245))
            LABEL_BORDER_COL = ColorTranslator.FromOle(RGB(0, 45, 150))
            SPLITTER_BACK_COLOR = ColorTranslator.FromOle(RGB(196, 218, 250))
            TRACKBAR_BACK_COLOR = ColorTranslator.FromOle(RGB(250, 250, 250))
            ULTRAWINGRID_BACKCOLOR = ColorTranslator.FromOle(RGB(89, 135, 214))
            ULTRAWINGRID_BACKCOLOR2 = ColorTranslator.FromOle(RGB(7, 59, 150))
        Else
            ' Fallback for every unmatched caption colour. It matches the 0,84,227 palette except
            ' for the trackbar colour, 236,233,216.
            BIG_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(86, 132, 212))
            BIG_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(16, 68, 157))
            SMALL_LABEL_COL_BG_1 = ColorTranslator.FromOle(RGB(196, 218, 250))
            SMALL_LABEL_COL_BG_2 = ColorTranslator.FromOle(RGB(160, 191, 245))
            LABEL_BORDER_COL = ColorTranslator.FromOle(RGB(0, 45, 150))
            SPLITTER_BACK_COLOR = ColorTranslator.FromOle(RGB(196, 218, 250))
            TRACKBAR_BACK_COLOR = ColorTranslator.FromOle(RGB(236, 233, 216))
            ULTRAWINGRID_BACKCOLOR = ColorTranslator.FromOle(RGB(89, 135, 214))
            ULTRAWINGRID_BACKCOLOR2 = ColorTranslator.FromOle(RGB(7, 59, 150))
        End If
        ' The cache is written only after every colour field is assigned, so the early exit never
        ' skips a palette that was left half set.
        _lastActiveCaptionColorRed = SystemColors.ActiveCaption.R
        _lastActiveCaptionColorGreen = SystemColors.ActiveCaption.G
        _lastActiveCaptionColorBlue = SystemColors.ActiveCaption.B
        _colorsInitialized = True

    End Sub

    Public BIG_LABEL_COL_BG_1 As Color
    Public BIG_LABEL_COL_BG_2 As Color
    Public SMALL_LABEL_COL_BG_1 As Color
    Public SMALL_LABEL_COL_BG_2 As Color

    ''' <summary>
    ''' Only these two colours get fixed initial values. RefreshLabelColors never changes them, so
    ''' they stay the same for every caption colour.
    ''' </summary>
    Public LABEL_NORMAL As Color = Color.FromArgb(190, 252, 138)
    Public LABEL_BORDER_COL As Color
    Public LABEL_HIGHLIGHTCOLOR As Color = Color.FromArgb(104, 167, 247)

    Public SPLITTER_BACK_COLOR As Color
    Public TRACKBAR_BACK_COLOR As Color

    'Background grey color for UltraWinGrid by default
    Public ULTRAWINGRID_BACKCOLOR As Color
    Public ULTRAWINGRID_BACKCOLOR2 As Color

    Public BRUSH_GRADIENT As LinearGradientBrush

End Module
