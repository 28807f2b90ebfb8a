Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.SDK.Data

Namespace Global.Galtarix.Capture.Common

    ''' <summary>
    ''' Which custom storage strings of a runtime element: a document's, a folder's or a page's.
    ''' </summary>
    Public Enum CustomStorageStringType
        CSS
        FolderCustomStorageString
        Page
    End Enum

    ''' <summary>
    ''' Reads and writes the custom storage strings (name-value pairs) of a document, folder or page element of a
    ''' batch's runtime data. Indexes start at 1.
    ''' </summary>
    Public NotInheritable Class CustomStorageStringAccessor

        Private Sub New()
        End Sub

        Private Shared Function GetStrings(element As IACDataElement, type As CustomStorageStringType) As IACDataElementCollection
            Return element.FindChildElementByName(ListName(type) & "s").FindChildElementsByName(ListName(type))
        End Function

        Private Shared Function ListName(type As CustomStorageStringType) As String
            Select Case type
                Case CustomStorageStringType.FolderCustomStorageString
                    Return "FolderCustomStorageString"
                Case CustomStorageStringType.Page
                    Return "PageCustomStorageString"
                Case Else
                    Return "DocumentCustomStorageString"
            End Select
        End Function

        Private Shared Function Find(element As IACDataElement, type As CustomStorageStringType, name As String) As IACDataElement
            Dim strings As IACDataElementCollection = GetStrings(element, type)
            For i As Integer = 1 To strings.Count
                If strings.Item(i).AttributeValue("Name") = name Then Return strings.Item(i)
            Next
            Return Nothing
        End Function

        ''' <summary>The value of the named string, "" where there is none; decoded from UTF-7 where asked.</summary>
        Public Shared Function GetValue(element As IACDataElement, type As CustomStorageStringType, name As String, useUtf7Encoding As Boolean) As String
            Dim css As IACDataElement = Find(element, type, name)
            If css Is Nothing Then Return ""
            Dim value As String = css.AttributeValue("Value")
            Return If(useUtf7Encoding, DoUTF7Decoding(value), value)
        End Function

        ''' <summary>Sets the named string, adding it where there is none. The value is stored UTF-7 encoded where asked
        ''' or where it holds characters beyond ASCII.</summary>
        Public Shared Sub SetValue(element As IACDataElement, type As CustomStorageStringType, name As String, value As String, useUtf7Encoding As Boolean)
            If String.IsNullOrEmpty(name) Then Throw New ArgumentException("Name of CustomStorageString is nothing or empty.")
            If useUtf7Encoding OrElse (value IsNot Nothing AndAlso value.Any(Function(c) AscW(c) > 127)) Then value = DoUTF7Encoding(value)
            Dim css As IACDataElement = Find(element, type, name)
            If css Is Nothing Then
                css = element.FindChildElementByName(ListName(type) & "s").CreateChildElement(ListName(type))
                css.AttributeValue("Name") = name
            End If
            css.AttributeValue("Value") = value
        End Sub

        Public Shared Function GetCount(element As IACDataElement, type As CustomStorageStringType) As Integer
            Return GetStrings(element, type).Count
        End Function

        ''' <summary>The name and value of the string at that index (from 1).</summary>
        Public Shared Sub GetElementByIndex(element As IACDataElement, type As CustomStorageStringType, index As Integer, ByRef name As String, ByRef value As String, useUtf7Encoding As Boolean)
            Dim css As IACDataElement = GetStrings(element, type).Item(index)
            name = css.AttributeValue("Name")
            value = css.AttributeValue("Value")
            If useUtf7Encoding Then value = DoUTF7Decoding(value)
        End Sub

    End Class

End Namespace
