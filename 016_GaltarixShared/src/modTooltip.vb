Public Module modTooltip
    Public Sub SetTooltip(ByVal toolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager, _
        ByVal control As Windows.Forms.Control, _
        ByVal title As String, _
        ByVal message As String, _
        Optional ByVal tti As Infragistics.Win.ToolTipImage = Infragistics.Win.ToolTipImage.Error)

        Dim ultraTt As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        ultraTt.Appearance.FontData.Name = "Verdana"
        ultraTt.ToolTipTitle = title
        ultraTt.ToolTipTextStyle = Infragistics.Win.ToolTipTextStyle.Formatted
        ultraTt.ToolTipTextFormatted = GetTextFormatted(message)
        ultraTt.ToolTipImage = tti
        toolTipManager.SetUltraToolTip(control, ultraTt)
    End Sub

    Public Sub SetTooltip(ByVal tool As Infragistics.Win.UltraWinToolbars.ToolBase, _
        ByVal title As String, _
        ByVal text As String)

        tool.SharedProps.ToolTipTitle = title
        tool.SharedProps.ToolTipTextFormatted = GetTextFormatted(text)
    End Sub

    Private Function GetTextFormatted(ByVal text As String) As String
        Dim Textline As String = ""
        Dim lastLineBreak As Boolean = False

        ' Innerhalb eines Tooltip-Textes kann auch ein Umbruch erzwungen werden (CR).
        ' Dafür gibt es zwei Möglichkeiten:
        ' a)    [br] (ohne Semikolon!)
        ' b)    vbCrLf
        ' Alle Zeilen in der Liste dürfen keine Stoppzeichen enthalten (CR, LF, |), weil dadurch das Format gestört wird.
        ' bei Zeilenumbrüchen durch vbCrLf hängt Infragistics auch immer noch ein CR an (<br/>) an 

        '' ersetzt alle [br] durch Zeilen"umbruch"
        text = text.Replace("[br]", " <br/> ")
        ' Only the full NewLine sequence is converted; a lone CR or LF stays in the text.
        text = text.Replace(Environment.NewLine, " <br/> ")

        ' Toolip-Text formatieren: <br/> vor bestimmter Anzahl Zeichen an der Wortgrenze einfügen
        ' abspeichern des formatierten Textes
        Dim words() As String = text.Split(" "c)
        Dim charTotal As Integer = 0
        For Each word As String In words
            If word = "<br/>" Then
                ' Only an explicit break right after an automatic wrap is dropped; two explicit
                ' breaks in a row still produce an empty line.
                If Not lastLineBreak Then
                    Textline += word
                    charTotal = 0
                Else
                    ' prevents an empty line, if we already have a line break
                    lastLineBreak = False
                End If
            Else
                ' add
                charTotal += (word.Length + 1)

                ' A line wraps only after the word that pushes the count past 70, so lines can run
                ' longer than 70 characters. Each word counts its length plus one for the
                ' following blank; nine 7-character words give 72 and wrap after the ninth.
                If charTotal > 70 Then
                    ' add line-break instead of blank and continue with next line
                    Textline += (word + "<br/>")
                    charTotal = 0
                    lastLineBreak = True

                Else
                    ' add next word behind blank
                    Textline += (word + " ")
                    lastLineBreak = False
                End If
            End If
        Next

        ' The result always ends with a trailing blank or break.
        Return Textline
    End Function
End Module
