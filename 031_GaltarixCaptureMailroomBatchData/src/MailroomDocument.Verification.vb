Imports System.IO
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Common

Namespace Galtarix.Capture.Mailroom.BatchData

    Partial Public Class MailroomDocument

        ''' <summary>
        ''' The display name again as the document's position in its folder and its form type (where the mapping of its
        ''' class shows no fields) or its text; True when it changed. The XDoc info must be set.
        ''' </summary>
        Public Function ResetDisplayText() As Boolean
            Dim mapping As ACResultMapping = GetResultMapping()
            If mapping IsNot Nothing AndAlso mapping.GetDisplayFields().Count > 0 Then Return SetDisplayText(Nothing)
            Dim sText As String = (m_oXDocInfo.IndexInFolder + 1).ToString() & ": " & FormTypeName
            If sText = m_oXDocInfo.Displayname Then Return False
            m_oXDocInfo.Displayname = sText
            Return True
        End Function

    End Class

End Namespace
