''' <summary>
''' Supplies the fixed list of button shortcut choices and translates between stored key codes and
''' their localized display text. The constructor fills a dictionary that maps internal codes such
''' as "F5" or "STRGSHIFTF9" to text built from resource strings. It then copies the values into the
''' array that the standard-values overrides hand to the property grid. GetLocalizedShortCutString
''' maps a code to its text when a button is loaded, and GetNotLocalizedShortCut maps a chosen text
''' back to its code when the property is set. Both report a failed lookup in a message box and
''' return an empty string.
''' </summary>
Public Class ButtonShortcut

    Inherits Galtarix.Shared.GlobalizedObject

    Private _localizedShortcuts As String()
    Private _possibleShortCuts As Dictionary(Of String, String)

    ''' <summary>
    ''' The grid offers exactly these entries in a drop-down, and because GetStandardValuesExclusive
    ''' returns True, no other text can be typed.
    ''' </summary>
    Public Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(_localizedShortcuts)
    End Function


    Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function


    Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Sub New()
        InitShortCuts()
    End Sub

    Private Sub InitShortCuts()
        _possibleShortCuts = New Dictionary(Of String, String)
        Dim shiftPattern As String = My.Resources.clsButtonShortcut_lng.SHIFT_F
        Dim stgPattern As String = My.Resources.clsButtonShortcut_lng.STRG_F
        Dim shiftStrgPattern As String = My.Resources.clsButtonShortcut_lng.STRG_SHIFT_F

        ' The empty key maps to empty text, which gives the no-shortcut choice.
        _possibleShortCuts.Add("", "")

        _possibleShortCuts.Add("F5", My.Resources.clsButtonShortcut_lng.F5)
        _possibleShortCuts.Add("F6", My.Resources.clsButtonShortcut_lng.F6)
        _possibleShortCuts.Add("F7", My.Resources.clsButtonShortcut_lng.F7)
        _possibleShortCuts.Add("F8", My.Resources.clsButtonShortcut_lng.F8)
        _possibleShortCuts.Add("F9", My.Resources.clsButtonShortcut_lng.F9)
        _possibleShortCuts.Add("F10", My.Resources.clsButtonShortcut_lng.F10)
        _possibleShortCuts.Add("F11", My.Resources.clsButtonShortcut_lng.F11)
        _possibleShortCuts.Add("F12", My.Resources.clsButtonShortcut_lng.F12)

        ' Each modifier pattern is a format string that receives the localized key name as its
        ' argument, so the three patterns give three modified forms of every key.
        _possibleShortCuts.Add("SHIFTF5", String.Format(shiftPattern, My.Resources.clsButtonShortcut_lng.F5))
        _possibleShortCuts.Add("SHIFTF6", String.Format(shiftPattern, My.Resources.clsButtonShortcut_lng.F6))
        _possibleShortCuts.Add("SHIFTF7", String.Format(shiftPattern, My.Resources.clsButtonShortcut_lng.F7))
        _possibleShortCuts.Add("SHIFTF8", String.Format(shiftPattern, My.Resources.clsButtonShortcut_lng.F8))
        _possibleShortCuts.Add("SHIFTF9", String.Format(shiftPattern, My.Resources.clsButtonShortcut_lng.F9))
        _possibleShortCuts.Add("SHIFTF10", String.Format(shiftPattern, My.Resources.clsButtonShortcut_lng.F10))
        _possibleShortCuts.Add("SHIFTF11", String.Format(shiftPattern, My.Resources.clsButtonShortcut_lng.F11))
        _possibleShortCuts.Add("SHIFTF12", String.Format(shiftPattern, My.Resources.clsButtonShortcut_lng.F12))

        _possibleShortCuts.Add("STRGF5", String.Format(stgPattern, My.Resources.clsButtonShortcut_lng.F5))
        _possibleShortCuts.Add("STRGF6", String.Format(stgPattern, My.Resources.clsButtonShortcut_lng.F6))
        _possibleShortCuts.Add("STRGF7", String.Format(stgPattern, My.Resources.clsButtonShortcut_lng.F7))
        _possibleShortCuts.Add("STRGF8", String.Format(stgPattern, My.Resources.clsButtonShortcut_lng.F8))
        _possibleShortCuts.Add("STRGF9", String.Format(stgPattern, My.Resources.clsButtonShortcut_lng.F9))
        _possibleShortCuts.Add("STRGF10", String.Format(stgPattern, My.Resources.clsButtonShortcut_lng.F10))
        _possibleShortCuts.Add("STRGF11", String.Format(stgPattern, My.Resources.clsButtonShortcut_lng.F11))
        _possibleShortCuts.Add("STRGF12", String.Format(stgPattern, My.Resources.clsButtonShortcut_lng.F12))

        _possibleShortCuts.Add("STRGSHIFTF5", String.Format(shiftStrgPattern, My.Resources.clsButtonShortcut_lng.F5))
        _possibleShortCuts.Add("STRGSHIFTF6", String.Format(shiftStrgPattern, My.Resources.clsButtonShortcut_lng.F6))
        _possibleShortCuts.Add("STRGSHIFTF7", String.Format(shiftStrgPattern, My.Resources.clsButtonShortcut_lng.F7))
        _possibleShortCuts.Add("STRGSHIFTF8", String.Format(shiftStrgPattern, My.Resources.clsButtonShortcut_lng.F8))
        _possibleShortCuts.Add("STRGSHIFTF9", String.Format(shiftStrgPattern, My.Resources.clsButtonShortcut_lng.F9))
        _possibleShortCuts.Add("STRGSHIFTF10", String.Format(shiftStrgPattern, My.Resources.clsButtonShortcut_lng.F10))
        _possibleShortCuts.Add("STRGSHIFTF11", String.Format(shiftStrgPattern, My.Resources.clsButtonShortcut_lng.F11))
        _possibleShortCuts.Add("STRGSHIFTF12", String.Format(shiftStrgPattern, My.Resources.clsButtonShortcut_lng.F12))

        ' Sizes the array to the dictionary's 33 entries (one empty entry plus eight keys in four
        ' forms); Preserve has nothing to keep, since the array is still Nothing when the
        ' constructor runs.
        ReDim Preserve _localizedShortcuts(_possibleShortCuts.Keys.Count - 1)
        Dim count = 0
        ' Values are copied in the dictionary's enumeration order, so the drop-down lists them in
        ' that order.
        For Each shc As KeyValuePair(Of String, String) In _possibleShortCuts
            _localizedShortcuts(count) = shc.Value
            count = count + 1
        Next
    End Sub

    Public Function GetLocalizedShortCutString(notLocalizedShortcut As String) As String
        Try
            ' An unknown or Nothing code makes Item throw; the catch turns that into a message and
            ' the empty result below.
            Return _possibleShortCuts.Item(notLocalizedShortcut)
        Catch ex As Exception
            MessageBox.Show("Missing localization for button: " & notLocalizedShortcut)
        End Try
        Return ""
    End Function


    Public Function GetNotLocalizedShortCut(localizedShortCut As String) As String
        ' Values are not checked for uniqueness; if two codes shared a text, the first matching
        ' pair in enumeration order would be returned.
        If _possibleShortCuts.ContainsValue(localizedShortCut) Then
            For Each shc As KeyValuePair(Of String, String) In From shortcut1 In _possibleShortCuts Where shortcut1.Value = localizedShortCut
                Return shc.Key
            Next
        Else
            ' A text outside the list gives an empty code, which is the no-shortcut entry.
            MessageBox.Show("localized short cut not found: " & localizedShortCut)
        End If

        Return ""
    End Function
End Class
