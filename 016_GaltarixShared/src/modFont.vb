' Converts fonts to and from a semicolon-separated description: name, size in hundredths of a
' point, then 1/0 flags for bold, italic, underline and strikeout. GetFontDesc always writes all
' six fields. GetFont reads them back, treating a missing strikeout field as off, and falls back
' to a fixed default font if the Font constructor throws.
Imports System
Imports System.Drawing
Public Module modFont
    Public Function GetFont(ByVal FontDesc As String) As Font
        Dim FontBold As Boolean
        Dim FontItalic As Boolean
        Dim FontUnderline As Boolean
        Dim FontStrikeout As Boolean
        Dim FontSize As Single
        Dim FontName As String
        Dim strB As String()
        Dim CharCount As Integer
        Dim NewFont As Font
        Dim FontStyle As FontStyle

        ' get the font attrs into an array
        strB = FontDesc.Split(";"c)
        FontName = strB(0)
        ' "825" becomes 8.25 points. CSng parses using the current culture, and a description with
        ' fewer than five fields makes the indexing below throw.
        FontSize = CSng(strB(1)) / 100

        FontStrikeout = False

        ' Only the exact string "1" sets a flag; any other value counts as off.
        If (strB(2) = "1") Then
            FontBold = True
        Else
            FontBold = False
        End If
        If (strB(3) = "1") Then
            FontItalic = True
        Else
            FontItalic = False
        End If
        If (strB(4) = "1") Then
            FontUnderline = True
        Else
            FontUnderline = False
        End If
        ' Strikeout is read only when there are more than four semicolons (six fields), so
        ' five-field descriptions are still accepted.
        CharCount = CountChar(FontDesc, ";")
        If (CharCount > 4) Then
            If (strB(5) = "1") Then
                FontStrikeout = True
            Else
                FontStrikeout = False
            End If
        End If

        ' Regular is the zero style, so each further flag is simply ORed on; bold plus italic
        ' gives Bold Or Italic.
        If (FontBold = True) Then
            FontStyle = System.Drawing.FontStyle.Bold
        Else
            FontStyle = System.Drawing.FontStyle.Regular
        End If
        If FontItalic = True Then
            FontStyle = FontStyle Or System.Drawing.FontStyle.Italic
        End If
        If FontUnderline = True Then
            FontStyle = FontStyle Or System.Drawing.FontStyle.Underline
        End If
        If (FontStrikeout = True) Then
            FontStyle = FontStyle Or System.Drawing.FontStyle.Strikeout
        End If

        ' Covers constructor failures such as a size of zero or less, which return the default
        ' font instead of an exception.
        Try
            NewFont = New Font(FontName, FontSize, FontStyle)
        Catch ex As Exception
            NewFont = New Font("Microsoft Sans Serif", 8.25!)
        End Try
        Return NewFont
    End Function

    Private Function CountChar(ByVal s As String, ByVal c As String) As Integer
        ' Counts matches by deleting them and measuring how much shorter the string gets; for
        ' "A;1;0" and ";" that is 5 - 3 = 2.
        Return ((s.Length - Replace(s, c, "").Length))
    End Function

    Public Function GetFontDesc(ByVal f As Font) As String
        Dim result As String()
        Dim FormName As String
        Dim nb As Integer
        Dim iB As Integer
        Dim Underline As Integer
        Dim StrikeOut As Integer
        Dim FontSize As Single

        If (f.Bold = True) Then
            nb = 1
        Else
            nb = 0
        End If

        If (f.Italic = True) Then
            iB = 1
        Else
            iB = 0
        End If

        If (f.Underline = True) Then
            Underline = 1
        Else
            Underline = 0
        End If

        If (f.Strikeout = True) Then
            StrikeOut = 1
        Else
            StrikeOut = 0
        End If

        ' The eleven slots alternate six fields with five separators, so a 10-point bold Arial
        ' gives "Arial;1000;1;0;0;0".
        ReDim result(10)
        result(0) = f.Name
        result(1) = ";"
        FontSize = f.Size * 100
        result(2) = FontSize.ToString
        result(3) = ";"
        result(4) = nb.ToString
        result(5) = ";"
        result(6) = iB.ToString
        result(7) = ";"
        result(8) = Underline.ToString
        result(9) = ";"
        result(10) = StrikeOut.ToString
        FormName = result(0) & result(1) & result(2) & result(3) _
           & result(4) & result(5) & result(6) & result(7) & result(8) & result(9) & result(10)
        Return FormName
    End Function
End Module
