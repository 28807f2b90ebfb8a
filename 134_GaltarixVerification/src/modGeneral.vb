''' <summary>
''' Helpers of the verification control over the controls it builds for a form: the field boxes are
''' VerificationTextBoxes named after their field with a prefix of their kind ("§$§CLASSFIELD§$§_Total").
''' </summary>
Public Module modGeneral

    Private Const NAME_PREFIX_END As String = "§$§_"

    Public Function IsVerificationTextbox(ByVal c As Control) As Boolean
        Return TypeOf c Is VerificationTextBox
    End Function

    ''' <summary>A control that stands for a field of the form (its box).</summary>
    Public Function IsFieldValItem(ByVal c As Control) As Boolean
        Return IsVerificationTextbox(c)
    End Function

    ''' <summary>The field name in a control's name: what follows its kind's prefix, or the name as it is.</summary>
    Public Function CleanName(ByVal sName As String) As String
        Dim nEnd As Integer = sName.IndexOf(NAME_PREFIX_END, StringComparison.Ordinal)
        If Not sName.StartsWith("§$§", StringComparison.Ordinal) OrElse nEnd < 0 Then Return sName
        Return sName.Substring(nEnd + NAME_PREFIX_END.Length)
    End Function

    ''' <summary>
    ''' Fits a label's text into it: the font starts at 15 points and shrinks a point at a time, measured with word
    ''' wrap, until the text fits or it reaches 8 points. An empty text keeps the font.
    ''' </summary>
    Public Sub AdjustFontSize(ByVal oLabel As Control)
        If oLabel.Text.Length = 0 Then Exit Sub
        Dim oFont As New Font(oLabel.Font.FontFamily, 15, oLabel.Font.Style, oLabel.Font.Unit)
        Dim proposed As Size = TextRenderer.MeasureText(oLabel.Text, oFont, oLabel.Size, TextFormatFlags.WordBreak)
        While (proposed.Width > oLabel.Width OrElse proposed.Height > oLabel.Height) AndAlso oFont.Size > 8
            oFont = New Font(oFont.FontFamily, oFont.Size - 1, oFont.Style, oFont.Unit)
            proposed = TextRenderer.MeasureText(oLabel.Text, oFont, oLabel.Size, TextFormatFlags.WordBreak)
        End While
        oLabel.Font = oFont
    End Sub

End Module
