Imports Galtarix.Cascade.XDoc

Public Class DisplayText

    Public Shared Function GetDisplayTextForDocument(ByVal sTemplate As String, ByVal oXDocInfo As CscXDocInfo, ByVal bForceLoadDocument As Boolean) As String
        ' Formatting must come first. Field text inserted later may contain braces, which
        ' String.Format would otherwise reject or misread.
        sTemplate = String.Format(sTemplate, oXDocInfo.IndexInFolder + 1)

        ' When the document is neither loaded nor forced, field placeholders stay in the text in
        ' brackets. Only the form type and class tokens are replaced.
        If bForceLoadDocument Or oXDocInfo.IsDocumentLoaded Then
            ' Field tokens are read from the part after the first colon, split on commas, matching
            ' the "[a], [b]" layout built by GetDisplayTextTemplate.
            Dim aTemplateFields() As String = sTemplate.Substring(sTemplate.IndexOf(":") + 1).Split(","c)
            For k As Integer = 0 To aTemplateFields.Length - 1
                Dim sItem As String = aTemplateFields(k).Trim()

                ' Plain text items such as a form type name are left untouched.
                If sItem.StartsWith("[") And sItem.EndsWith("]") Then
                    ' it is a Cascade field, we need to use its field's text
                    sItem = sItem.Substring(1, sItem.Length - 2)

                    ' check if the document has the field, in some cases, especially for form recognition,
                    ' the batch xml may contains fields from different document classes from the ones used 
                    ' in the main indexing class.
                    If oXDocInfo.XDocument.Fields.Exists(sItem) Then
                        Dim oField As CscXDocField = oXDocInfo.XDocument.Fields.ItemByName(sItem)
                        ' Replace covers every occurrence of the token, not just the first.
                        sTemplate = sTemplate.Replace(String.Format("[{0}]", sItem), oField.Text)
                    End If
                End If
            Next k
        End If

        If sTemplate.Contains("[TM.FormTypeName]") Then
            sTemplate = sTemplate.Replace("[TM.FormTypeName]", oXDocInfo.XValues("AC_FORMTYPE"))
        End If

        If sTemplate.Contains("[ClsResult]") Then
            sTemplate = sTemplate.Replace("[ClsResult]", oXDocInfo.ExtractionClass)
        End If

        Return sTemplate
    End Function

    Public Shared Function GetDisplayTextForFolder(ByVal sTemplate As String, ByVal oXFolder As CscXFolder) As String
        Dim displayOk As Boolean = False

        For c As Integer = 0 To oXFolder.Fields.Count - 1
            Dim oxFolderField As CscXFolderField = oXFolder.Fields.ItemByIndex(c)
            ' Any occurrence of the name, bracketed or not, marks the text as resolved, but only
            ' the bracketed form is replaced.
            If sTemplate.Contains(oxFolderField.Name) Then
                sTemplate = sTemplate.Replace(String.Format("[{0}]", oxFolderField.Name), oxFolderField.Text)
                displayOk = True
            End If
        Next c

        ' A root folder with no matching field falls back to its display name, discarding the
        ' template.
        If Not displayOk AndAlso oXFolder.IsRootFolder Then
            sTemplate = oXFolder.Displayname
        End If

        Return sTemplate
    End Function

End Class
