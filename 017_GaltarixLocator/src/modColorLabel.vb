''' <summary>
''' Keeps one module-wide palette of label, border, splitter, trackbar and grid colours, chosen from
''' the current system active-caption colour, and paints WinForms and Infragistics controls with it.
''' Each public Refresh method first calls RefreshLabelColors, which rebuilds the palette only on
''' the first call or after the caption colour has changed. The method then copies the matching
''' colour pair onto the control. The palette fields are shared by all callers, so every control
''' refreshed after a theme change picks up the new colours.
''' </summary>
Public Module modColorLabel
    'variables for drawing gradient colour bar
    Public BIG_LABEL_COL_BG_1 As System.Drawing.Color
    ''' <summary>
    ''' The _1 and _2 colour of each pair are the start and end of a two-colour gradient. The big
    ''' pair is used by RefreshWindowsLabel and RefreshUltraLabel, and the small pair by
    ''' RefreshUltraLabelSmall.
    ''' </summary>
    Public BIG_LABEL_COL_BG_2 As System.Drawing.Color
    Public SMALL_LABEL_COL_BG_1 As System.Drawing.Color
    Public SMALL_LABEL_COL_BG_2 As System.Drawing.Color

    ''' <summary>
    ''' LABEL_BORDER_COL frames both label sizes. The two ULTRAWINGRID colours form the gradient of
    ''' grid headers, row selectors and tree column headers.
    ''' </summary>
    Public LABEL_BORDER_COL As System.Drawing.Color
    Public SPLITTER_BACK_COLOR As System.Drawing.Color
    Public TRACKBAR_BACK_COLOR As System.Drawing.Color
    Public ULTRAWINGRID_BACKCOLOR As System.Drawing.Color
    Public ULTRAWINGRID_BACKCOLOR2 As System.Drawing.Color

    ''' <summary>
    ''' Replaced on every RefreshWindowsLabel call, so it holds the gradient for the height of the
    ''' label refreshed last; the previous brush is disposed only after this field points at the new
    ''' one.
    ''' </summary>
    Public BRUSH_GRADIENT As System.Drawing.Drawing2D.LinearGradientBrush

    ''' <summary>
    ''' False until the first RefreshLabelColors run, so the palette is always filled on the first
    ''' call whatever the caption colour is.
    ''' </summary>
    Dim m_LabelColorsComputed As Boolean
    ''' <summary>
    ''' The caption colour channels seen at the last rebuild. They start as 0, 0, 0, so without the
    ''' flag above a black caption colour would look already handled and the palette would stay
    ''' empty.
    ''' </summary>
    Dim m_LastActiveCaptionColorRed, _
    m_LastActiveCaptionColorBlue, _
    m_LastActiveCaptionColorGreen As Byte

    ''' <summary>
    ''' Every branch assigns every palette field, so the whole palette always comes from one branch.
    ''' While the caption colour's red, green and blue equal the stored bytes, the method returns at
    ''' once.
    ''' </summary>
    Private Sub RefreshLabelColors()
        ' This is not a bullet proof schema for detecting wether the user has
        ' changed the Taskbar and Start Menu properties to "Windows Classic",
        ' "Windows XP" or "Windows XP Media Center Edition" - this is just as
        ' accurate as it is trivial, that is, if SystemColors.ActiveCaption
        ' changes value to one of the hard coded ones associated with a visual
        ' theme, then the label colour is changed.

        If m_LabelColorsComputed And System.Drawing.SystemColors.ActiveCaption.R = m_LastActiveCaptionColorRed And System.Drawing.SystemColors.ActiveCaption.G = m_LastActiveCaptionColorGreen And System.Drawing.SystemColors.ActiveCaption.B = m_LastActiveCaptionColorBlue Then Exit Sub
        ' Branches are tried in order, and each one needs all three channels to match exactly. A
        ' caption colour that differs in any channel falls to the Else branch, which sets the same
        ' values as the branch just before it except TRACKBAR_BACK_COLOR.
        If System.Drawing.SystemColors.ActiveCaption.R = 139 And System.Drawing.SystemColors.ActiveCaption.G = 161 And System.Drawing.SystemColors.ActiveCaption.B = 105 Then
            'Windows XP Media Center
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&HA5, &HB7, &H7B))
            ' RGB builds an OLE colour integer and ColorTranslator.FromOle turns it back into a
            ' Color with the same red, green and blue.
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&H65, &H7C, &H44))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&HF2, &HF1, &HE4))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&HDA, &HDA, &HAA))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(&H60, &H80, &H58))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HF2, &HF1, &HE4))
            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HFC, &HFC, &HFE))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HA5, &HB7, &H7B))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(&H71, &H87, &H4E))
        ElseIf System.Drawing.SystemColors.ActiveCaption.R = 192 And System.Drawing.SystemColors.ActiveCaption.G = 192 And System.Drawing.SystemColors.ActiveCaption.B = 192 Then
            'Windows Classic
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&HA6, &HA6, &HBE))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&H72, &H71, &H93))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&HF3, &HF3, &HF7))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&HD8, &HD8, &HE6))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(&H7C, &H7C, &H94))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HF3, &HF3, &HF7))
            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HFC, &HFC, &HFE))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HA6, &HA6, &HBE))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(&H7A, &H79, &H99))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HEA, &HEB, &HF3))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(&HA4, &HA3, &HBE))
        ElseIf System.Drawing.SystemColors.ActiveCaption.R = 10 And System.Drawing.SystemColors.ActiveCaption.G = 36 And System.Drawing.SystemColors.ActiveCaption.B = 106 Then
            '/* Windows Standard */
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&H80, &H80, &H80))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&H80, &H80, &H80))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&HF6, &HF5, &HF4))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&HD6, &HD2, &HCA))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(&H80, &H80, &H80))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HD4, &HD0, &HC8))
            ' Here the trackbar follows the system control colour instead of a fixed value.
            TRACKBAR_BACK_COLOR = System.Drawing.SystemColors.Control
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(&H5E, &H6A, &H97))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(&HE, &H1C, &H5D))

        ElseIf System.Drawing.SystemColors.ActiveCaption.R = 0 And System.Drawing.SystemColors.ActiveCaption.G = 84 And System.Drawing.SystemColors.ActiveCaption.B = 227 Then
            '/* Windows XP - Default style */
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&H56, &H84, &HD4))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&H10, &H44, &H9D))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&HC4, &HDA, &HFA))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&HA0, &HBF, &HF5))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(&H0, &H2D, &H96))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HC4, &HDA, &HFA))
            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HFA, &HFA, &HFA))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(&H59, &H87, &HD6))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(&H7, &H3B, &H96))
        Else
            '/* Windows XP - Defalt style */
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&H56, &H84, &HD4))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&H10, &H44, &H9D))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(&HC4, &HDA, &HFA))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(&HA0, &HBF, &HF5))
            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(&H0, &H2D, &H96))
            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HC4, &HDA, &HFA))
            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(&HEC, &HE9, &HD8))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(&H59, &H87, &HD6))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(&H7, &H3B, &H96))
        End If

        ' Stored only after the palette is set, so the next call compares against the colour the
        ' palette was built for.
        m_LastActiveCaptionColorRed = System.Drawing.SystemColors.ActiveCaption.R
        m_LastActiveCaptionColorGreen = System.Drawing.SystemColors.ActiveCaption.G
        m_LastActiveCaptionColorBlue = System.Drawing.SystemColors.ActiveCaption.B
        m_LabelColorsComputed = True
    End Sub

    ''' <summary>
    ''' Headers and row selectors both get the grid colour pair. Only the headers get a vertical
    ''' gradient style here; the row selectors' gradient style is left as it is.
    ''' </summary>
    Public Sub RefreshUltraWinGrid(ByVal WinGrid As Infragistics.Win.UltraWinGrid.UltraGrid)

        RefreshLabelColors()

        With WinGrid.DisplayLayout.Override
            .HeaderAppearance.BackColor = ULTRAWINGRID_BACKCOLOR
            .HeaderAppearance.BackColor2 = ULTRAWINGRID_BACKCOLOR2
            .RowSelectorAppearance.BackColor = ULTRAWINGRID_BACKCOLOR
            .RowSelectorAppearance.BackColor2 = ULTRAWINGRID_BACKCOLOR2

            .HeaderAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

        End With
    End Sub
    ''' <summary>
    ''' Tree column headers get the same grid pair and a vertical gradient, plus white text in
    ''' 8.25-point Microsoft Sans Serif.
    ''' </summary>
    Public Sub RefreshUltraColumnSet(ByVal ColSet As Infragistics.Win.UltraWinTree.UltraTreeColumnSet)
        RefreshLabelColors()

        With ColSet
            .ColumnHeaderAppearance.BackColor = ULTRAWINGRID_BACKCOLOR
            .ColumnHeaderAppearance.BackColor2 = ULTRAWINGRID_BACKCOLOR2
            .ColumnHeaderAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
            .ColumnHeaderAppearance.ForeColor = System.Drawing.Color.White
            .ColumnHeaderAppearance.FontData.Name = "Microsoft Sans Serif"
            .ColumnHeaderAppearance.FontData.SizeInPoints = 8.25F

        End With
    End Sub
    ''' <summary>
    ''' Paints the big gradient into a bitmap the size of the label and shows it as the label's
    ''' Image. For a 120 by 24 label, the brush runs from BIG_LABEL_COL_BG_1 at y 0 to
    ''' BIG_LABEL_COL_BG_2 at y 24, and the whole 120 by 24 bitmap is filled.
    ''' </summary>
    Public Sub RefreshWindowsLabel(ByVal Label As System.Windows.Forms.Label)
        ' Any exception is swallowed, such as the bitmap failing for a label of zero width. The
        ' label then keeps its previous image, though BRUSH_GRADIENT may already have been
        ' replaced.
        Try

            RefreshLabelColors()
            Dim oldBrush As System.Drawing.Drawing2D.LinearGradientBrush = BRUSH_GRADIENT
            BRUSH_GRADIENT = New System.Drawing.Drawing2D.LinearGradientBrush(New System.Drawing.Point(0, 0), New System.Drawing.Point(0, Label.Height), BIG_LABEL_COL_BG_1, BIG_LABEL_COL_BG_2)
            If oldBrush IsNot Nothing Then oldBrush.Dispose()
            Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(Label.Width, Label.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                g.FillRectangle(BRUSH_GRADIENT, New System.Drawing.Rectangle(0, 0, Label.Width, Label.Height))
            End Using
            ' The old image is disposed only after the label holds the new bitmap, so the label
            ' never shows a disposed image.
            Dim oldImage As System.Drawing.Image = Label.Image
            Label.Image = bmp
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the big gradient pair and the border colour to the label's appearance. Errors are
    ''' swallowed, which can leave only part of the appearance updated.
    ''' </summary>
    Public Sub RefreshUltraLabel(ByVal Label As Infragistics.Win.Misc.UltraLabel)
        Try

            RefreshLabelColors()
            With Label.Appearance
                .BackColor = BIG_LABEL_COL_BG_1
                .BackColor2 = BIG_LABEL_COL_BG_2
                .BorderColor = LABEL_BORDER_COL
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as RefreshUltraLabel but with the small gradient pair; the border colour is shared by
    ''' both sizes.
    ''' </summary>
    Public Sub RefreshUltraLabelSmall(ByVal Label As Infragistics.Win.Misc.UltraLabel)
        Try

            RefreshLabelColors()
            With Label.Appearance
                .BackColor = SMALL_LABEL_COL_BG_1
                .BackColor2 = SMALL_LABEL_COL_BG_2
                .BorderColor = LABEL_BORDER_COL
            End With
        Catch ex As Exception
        End Try
    End Sub

End Module
