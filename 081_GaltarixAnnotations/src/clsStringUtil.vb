Imports System.Text

Public Class clsStringUtil

    ''' <summary>
    ''' this function is used to create a string, what is used in the tooltip.
    ''' The function checks if the annotation is too long.
    ''' </summary>
    ''' <param name="text">the text to use</param>
    ''' <param name="lineLenghts">the lenght of each line. For each line a separate value is used.</param>
    ''' <param name="totalMaxLenght">the maximum length for an annotation.</param>
    ''' <returns>a List(Of String) which contains the text of the tooltip. Each value of the liste represents on line.</returns>
    Public Shared Function NormalizeForTooltip(text As String, lineLenghts As Integer(), totalMaxLenght As Integer) As List(Of String)
        Dim index As Integer = 0
        Dim lineIndex As Integer = 0
        Dim line As String = String.Empty
        Dim tootlip As New List(Of String)
        Dim sum As Integer = 0
        text = text.Replace(Microsoft.VisualBasic.vbLf, " ").Replace(Microsoft.VisualBasic.vbTab, " ")
        Dim reg As New System.Text.RegularExpressions.Regex("\s+")
        ' Every run of whitespace, carriage returns included, becomes one space, so Split
        ' returns words alternating with single " " chunks.
        text = reg.Replace(text, " ")
        ' This is the class's own Split, not Microsoft.VisualBasic.Split.
        Dim chunks As List(Of String) = Split(text)
        Do While index < chunks.Count
            ' Once the line widths run out, the remaining text is dropped, so the result never
            ' has more entries than lineLenghts.
            If lineIndex >= lineLenghts.Length Then
                Exit Do
            End If

            ' Strict less-than, so a line holds at most its limit minus one characters. With
            ' limit 10, "hello " plus "abc" (9) fits; "hello " plus "abcd" (10) does not.
            If line.Length + chunks(index).Length < lineLenghts(lineIndex) Then
                line = line & chunks(index)
                ' Space chunks are appended too, so totalMaxLenght counts spaces as well as
                ' letters.
                sum += chunks(index).Length
                If sum >= totalMaxLenght Then
                    tootlip.Add(line)
                    line = String.Empty
                    Exit Do
                End If
                index += 1
            ElseIf line.Length = 0 And chunks(index).Length > lineLenghts(lineIndex) Then
                tootlip.Add(chunks(index).Substring(0, Math.Max(0, lineLenghts(lineIndex) - 3)) & "...")
                lineIndex += 1
                index += 1
            Else
                ' The chunk does not fit, so this line is closed and the same chunk is retried
                ' on the next line, since index is not advanced.
                lineIndex += 1
                If line.EndsWith(" ") Then
                    line = line.Remove(line.Length - 1, 1)
                End If
                tootlip.Add(line)
                line = String.Empty
            End If
        Loop
        If line.EndsWith(" ") Then
            line = line.Remove(line.Length - 1, 1)
        End If
        ' Empty input yields an empty list.
        If line.Length > 0 Then
            tootlip.Add(line)
        End If

        Return tootlip
    End Function

    ''' <summary>
    ''' Splits a line into words and tabs and new lines
    ''' </summary>
    ''' <param name="text">full text</param>
    ''' <returns>a list where every word, space, tab and new line is one element</returns>
    Public Shared Function Split(text As String) As List(Of String)
        Dim listCandidate As New List(Of String)
        Dim sb As New StringBuilder
        Dim nextCharacter As Char
        Dim iIndex As Integer
        For iIndex = 0 To text.Length - 1
            nextCharacter = text(iIndex)

            ' Space, tab and line feed each become their own element, so "ab  c" gives "ab", "
            ' ", " ", "c". Carriage returns stay inside words.
            If nextCharacter = " "c OrElse nextCharacter = ControlChars.Tab OrElse nextCharacter = ControlChars.Lf Then
                If sb.Length > 0 Then
                    listCandidate.Add(sb.ToString)
                End If
                listCandidate.Add(nextCharacter.ToString)
                sb = New StringBuilder
            Else
                sb.Append(nextCharacter)
            End If
        Next

        If sb.Length > 0 Then
            listCandidate.Add(sb.ToString)
        End If
        Return listCandidate
    End Function

End Class
