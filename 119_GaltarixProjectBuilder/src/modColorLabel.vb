''' <summary>
''' Holds theme colors shared across the application and applies them to Windows labels, UltraLabels
''' and UltraGrid headers. RefreshLabelColors picks a palette by matching the system active-caption
''' color against fixed RGB triples and caches it until that color changes. Each public Refresh
''' routine calls it first, so the shared colors always match the current scheme before they are
''' applied. RefreshWindowsLabel paints a vertical gradient bitmap as the label's image, while the
''' UltraLabel and grid routines set appearance colors directly. The label routines catch and
''' discard exceptions, but the grid routine does not.
''' </summary>
Public Module modColorLabel

    ''' <summary>
    ''' Filled by RefreshLabelColors; until the first refresh these hold the default Color value.
    ''' </summary>
    Public BIG_LABEL_COL_BG_1 As Color
    Public BIG_LABEL_COL_BG_2 As Color
    Public SMALL_LABEL_COL_BG_1 As Color
    Public SMALL_LABEL_COL_BG_2 As Color
    Public LABEL_BORDER_COL As Color
    Public SPLITTER_BACK_COLOR As Color
    Public TRACKBAR_BACK_COLOR As Color
    Public ULTRAWINGRID_BACKCOLOR As Color
    Public ULTRAWINGRID_BACKCOLOR2 As Color

    ''' <summary>
    ''' Together with the three caption channels below, this caches the palette so it is rebuilt
    ''' only when the system caption color changes.
    ''' </summary>
    Private m_LabelColorsComputed As Boolean
    Private m_LastActiveCaptionColorRed As Byte
    Private m_LastActiveCaptionColorBlue As Byte
    Private m_LastActiveCaptionColorGreen As Byte
    ''' <summary>
    ''' Shared by all Windows labels, and replaced on every RefreshWindowsLabel call with a brush
    ''' sized to that label's height.
    ''' </summary>
    Public BRUSH_GRADIENT As System.Drawing.Drawing2D.LinearGradientBrush

    Private Sub RefreshLabelColors()

        ' Reuses the palette only when a palette was built before and all three channels match the
        ' caption color seen last time. A scheme switch changes that color and forces a rebuild on
        ' the next call.
        If m_LabelColorsComputed And (System.Drawing.SystemColors.ActiveCaption.R = m_LastActiveCaptionColorRed) And (System.Drawing.SystemColors.ActiveCaption.G = m_LastActiveCaptionColorGreen) And (System.Drawing.SystemColors.ActiveCaption.B = m_LastActiveCaptionColorBlue) Then
        
            ' The color scheme is not changed, do not reset any color variables
            Exit Sub

        End If

        'WindowsXP color scheme olive green
        If System.Drawing.SystemColors.ActiveCaption.R = 139 And System.Drawing.SystemColors.ActiveCaption.G = 161 And System.Drawing.SystemColors.ActiveCaption.B = 105 Then
            ' RGB packs the three channels into an OLE color integer, and FromOle turns that back
            ' into a Color.
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(165, 183, 123))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(101, 124, 68))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(242, 241, 228))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(218, 218, 170))

            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(96, 128, 88))

            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(242, 241, 228))

            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(252, 252, 254))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(165, 183, 123))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(113, 135, 78))

            'WindowsXP color scheme silver
        ElseIf System.Drawing.SystemColors.ActiveCaption.R = 192 And System.Drawing.SystemColors.ActiveCaption.G = 192 And System.Drawing.SystemColors.ActiveCaption.B = 192 Then
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(166, 166, 190))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(114, 113, 147))

            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(243, 243, 247))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(216, 216, 230))

            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(124, 124, 148))

            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(243, 243, 247))

            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(252, 252, 254))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(166, 166, 190))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(122, 121, 153))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(234, 235, 243))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(164, 163, 190))

            'WindowsXP color scheme classic
        ElseIf System.Drawing.SystemColors.ActiveCaption.R = 10 And System.Drawing.SystemColors.ActiveCaption.G = 36 And System.Drawing.SystemColors.ActiveCaption.B = 106 Then
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(128, 128, 128))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(128, 128, 128))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(246, 245, 244))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(214, 210, 202))

            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(128, 128, 128))

            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(212, 208, 200))

            TRACKBAR_BACK_COLOR = System.Drawing.SystemColors.Control
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(94, 106, 151))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(14, 28, 93))

            'WindowsXP color scheme blue
        ElseIf System.Drawing.SystemColors.ActiveCaption.R = 0 And System.Drawing.SystemColors.ActiveCaption.G = 84 And System.Drawing.SystemColors.ActiveCaption.B = 227 Then
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(86, 132, 212))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(16, 68, 157))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(196, 218, 250))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(160, 191, 245))

            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(0, 45, 150))

            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(196, 218, 250))

            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(250, 250, 250))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(89, 135, 214))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(7, 59, 150))

        Else
            ' Any caption color that matches none of the known triples uses the same palette as
            ' the blue branch, apart from a different trackbar color.
            BIG_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(86, 132, 212))
            BIG_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(16, 68, 157))
            SMALL_LABEL_COL_BG_1 = System.Drawing.ColorTranslator.FromOle(RGB(196, 218, 250))
            SMALL_LABEL_COL_BG_2 = System.Drawing.ColorTranslator.FromOle(RGB(160, 191, 245))

            LABEL_BORDER_COL = System.Drawing.ColorTranslator.FromOle(RGB(0, 45, 150))

            SPLITTER_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(196, 218, 250))

            TRACKBAR_BACK_COLOR = System.Drawing.ColorTranslator.FromOle(RGB(236, 233, 216))
            ULTRAWINGRID_BACKCOLOR = System.Drawing.ColorTranslator.FromOle(RGB(89, 135, 214))
            ULTRAWINGRID_BACKCOLOR2 = System.Drawing.ColorTranslator.FromOle(RGB(7, 59, 150))

        End If
        ' Recorded after the palette is set, so the early exit on the next call reuses exactly
        ' these colors.
        m_LastActiveCaptionColorRed = System.Drawing.SystemColors.ActiveCaption.R
        m_LastActiveCaptionColorGreen = System.Drawing.SystemColors.ActiveCaption.G
        m_LastActiveCaptionColorBlue = System.Drawing.SystemColors.ActiveCaption.B
        m_LabelColorsComputed = True

    End Sub

    ''' <summary>
    ''' Row selectors get the same two colors as headers, but only the header's gradient style is
    ''' set here. There is no exception handling, so failures reach the caller.
    ''' </summary>
    Public Sub RefreshUltraWinGrid(ByVal WinGrid As Infragistics.Win.UltraWinGrid.UltraGrid)

        RefreshLabelColors()

        WinGrid.DisplayLayout.Override.HeaderAppearance.BackColor = ULTRAWINGRID_BACKCOLOR
        WinGrid.DisplayLayout.Override.HeaderAppearance.BackColor2 = ULTRAWINGRID_BACKCOLOR2
        WinGrid.DisplayLayout.Override.RowSelectorAppearance.BackColor = ULTRAWINGRID_BACKCOLOR
        WinGrid.DisplayLayout.Override.RowSelectorAppearance.BackColor2 = ULTRAWINGRID_BACKCOLOR2
        WinGrid.DisplayLayout.Override.HeaderAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical

    End Sub

    Public Sub RefreshWindowsLabel(ByVal Label As Label)

        Dim oGraphics As System.Drawing.Graphics
        Dim oBitmap As Bitmap

        Try
            RefreshLabelColors()

            Dim startPoint As Point = New Point(0, 0)
            ' The points differ only in Y, so the gradient runs from top to bottom over the
            ' label's height.
            Dim endPoint As Point = New Point(0, Label.Height)
            Dim oOldBrush As System.Drawing.Drawing2D.LinearGradientBrush = BRUSH_GRADIENT
            BRUSH_GRADIENT = New System.Drawing.Drawing2D.LinearGradientBrush(startPoint, endPoint, BIG_LABEL_COL_BG_1, BIG_LABEL_COL_BG_2)
            ' The old shared brush is disposed only after the new one replaces it, so the shared
            ' field never refers to a disposed brush.
            If oOldBrush IsNot Nothing Then oOldBrush.Dispose()

            'Using deep dark color
            oBitmap = New Bitmap(Label.Width, Label.Height, Imaging.PixelFormat.Format32bppPArgb)

            ' The bitmap matches the label's size, so a zero width or height makes its constructor
            ' throw; the catch then leaves the label's old image in place.
            oGraphics = Graphics.FromImage(oBitmap)
            oGraphics.FillRectangle(BRUSH_GRADIENT, New Rectangle(0, 0, Label.Width, Label.Height))
            ' The Graphics is released right after filling because the bitmap keeps the pixels.
            oGraphics.Dispose()
            Dim oOldImage As Image = Label.Image
            Label.Image = oBitmap
            ' The old image is disposed only after the label has switched to the new bitmap, so it
            ' is never drawn after disposal.
            If oOldImage IsNot Nothing Then oOldImage.Dispose()

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Applies the large-label gradient colors and border to an UltraLabel. Any exception is caught
    ''' and discarded.
    ''' </summary>
    Public Sub RefreshUltraLabel(ByVal Label As Infragistics.Win.Misc.UltraLabel)

        Try
            RefreshLabelColors()
            Label.Appearance.BackColor = BIG_LABEL_COL_BG_1
            Label.Appearance.BackColor2 = BIG_LABEL_COL_BG_2
            Label.Appearance.BorderColor = LABEL_BORDER_COL

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same as RefreshUltraLabel but uses the lighter small-label pair with the same border color.
    ''' </summary>
    Public Sub RefreshUltraLabelSmall(ByVal Label As Infragistics.Win.Misc.UltraLabel)

        Try
            RefreshLabelColors()

            Label.Appearance.BackColor = SMALL_LABEL_COL_BG_1
            Label.Appearance.BackColor2 = SMALL_LABEL_COL_BG_2
            Label.Appearance.BorderColor = LABEL_BORDER_COL

        Catch ex As Exception

        End Try

    End Sub

End Module
