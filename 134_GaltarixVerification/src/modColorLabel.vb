''' <summary>
''' The colours of the verification control, taken from the desktop's colour scheme (SystemColors.ActiveCaption) by
''' RefreshLabelColors, as the designer's and the locators' label colours are.
''' </summary>
Public Module modColorLabel

    Public BIG_LABEL_COL_BG_1 As Color
    Public BIG_LABEL_COL_BG_2 As Color
    Public LABEL_BORDER_COL As Color
    Public SPLITTER_BACK_COLOR As Color
    ''' <summary>The back colour of the field that has the focus.</summary>
    Public CELL_HIGHLIGHT_COLOR As Color

    Private m_LastActiveCaption As Color = Color.Empty

    Public Sub RefreshLabelColors()
        Dim caption As Color = SystemColors.ActiveCaption
        If caption.ToArgb() = m_LastActiveCaption.ToArgb() AndAlso Not m_LastActiveCaption.IsEmpty Then Exit Sub
        m_LastActiveCaption = caption
        If caption.R = 139 AndAlso caption.G = 161 AndAlso caption.B = 105 Then ' olive green scheme
            SetColors(RGB(165, 183, 123), RGB(101, 124, 68), RGB(96, 128, 88), RGB(242, 241, 228), RGB(218, 218, 170))
        ElseIf caption.R = 192 AndAlso caption.G = 192 AndAlso caption.B = 192 Then ' silver scheme
            SetColors(RGB(166, 166, 190), RGB(114, 113, 147), RGB(124, 124, 148), RGB(243, 243, 247), RGB(216, 216, 230))
        ElseIf caption.R = 10 AndAlso caption.G = 36 AndAlso caption.B = 106 Then ' classic scheme
            SetColors(RGB(128, 128, 128), RGB(128, 128, 128), RGB(128, 128, 128), RGB(212, 208, 200), RGB(214, 210, 202))
        Else ' blue scheme
            SetColors(RGB(86, 132, 212), RGB(16, 68, 157), RGB(0, 45, 150), RGB(196, 218, 250), RGB(160, 191, 245))
        End If
    End Sub

    Private Sub SetColors(ByVal bigLabel1 As Integer, ByVal bigLabel2 As Integer, ByVal border As Integer, ByVal splitter As Integer, ByVal highlight As Integer)
        BIG_LABEL_COL_BG_1 = ColorTranslator.FromOle(bigLabel1)
        BIG_LABEL_COL_BG_2 = ColorTranslator.FromOle(bigLabel2)
        LABEL_BORDER_COL = ColorTranslator.FromOle(border)
        SPLITTER_BACK_COLOR = ColorTranslator.FromOle(splitter)
        CELL_HIGHLIGHT_COLOR = ColorTranslator.FromOle(highlight)
    End Sub

    ''' <summary>Gives a header label the scheme's gradient and border.</summary>
    Public Sub RefreshUltraLabel(ByVal oLabel As Infragistics.Win.Misc.UltraLabel)
        RefreshLabelColors()
        oLabel.Appearance.BackColor = BIG_LABEL_COL_BG_1
        oLabel.Appearance.BackColor2 = BIG_LABEL_COL_BG_2
        oLabel.Appearance.BorderColor = LABEL_BORDER_COL
    End Sub

End Module
