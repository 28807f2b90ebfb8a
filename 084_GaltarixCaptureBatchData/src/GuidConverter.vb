''' <summary>
''' Normalizes GUID strings: FormatForCapture adds a missing opening or closing brace, each
''' independently, while FormatWithoutBrackets strips every brace anywhere in the string.
''' </summary>
Friend Class GuidConverter
    Friend Shared Function FormatForCapture(ByVal guid As String) As String
        If Not guid.StartsWith("{") Then
            guid = "{" + guid
        End If
        If Not guid.EndsWith("}") Then
            guid += "}"
        End If
        Return guid
    End Function

    Friend Shared Function FormatWithoutBrackets(ByVal guid As String) As String
        guid = guid.Replace("{", "").Replace("}", "")
        Return guid
    End Function

End Class
