Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Logger

Namespace Galtarix.Capture.Mailroom.BatchData
Partial Public Class MailroomBatch

    ''' <summary>Whether the batch class lets verification run its scripts in the debugger (TM.VERAllowScripting).</summary>
    Public ReadOnly Property VerAllowScripting() As Boolean
        Get
            Return m_oACBatchMapping.CSS_VerAllowScripting
        End Get
    End Property

    ''' <summary>Whether the batch class lets verification show and add annotations (TM.VERAllowAnnotations).</summary>
    Public ReadOnly Property VerAllowAnnotations() As Boolean
        Get
            Return m_oACBatchMapping.CSS_VerAllowAnnotations
        End Get
    End Property

    ''' <summary>
    ''' The documents (not deleted) still to verify. With partial batch release a rejected document, or one with a
    ''' rejected page, is not counted; without it such a document counts even when verified. Verification only.
    ''' </summary>
    Public ReadOnly Property NotVerifiedDocumentCount(ByVal bPartialBatchRelease As Boolean) As Integer
        Get
            If m_ModuleType <> eModuleType.Verification Then
                Throw New Exception("This counter is only valid in verification mode.")
            End If
            Return CountDocuments(Function(doc) doc.XDocInfo.Verified, bPartialBatchRelease)
        End Get
    End Property

    Private Function CountDocuments(ByVal done As Func(Of MailroomDocument, Boolean), ByVal bPartialBatchRelease As Boolean) As Integer
        Dim nCount As Integer = 0
        For i As Integer = 1 To TotalACDocumentCount
            Dim doc As MailroomDocument = DirectCast(GetIndexedACDocument(i), MailroomDocument)
            If doc.IsDeleted Then Continue For
            Dim bRejected As Boolean = doc.IsRejected OrElse doc.HasRejectedPages
            If If(bPartialBatchRelease, Not done(doc) AndAlso Not bRejected, Not done(doc) OrElse bRejected) Then nCount += 1
        Next
        Return nCount
    End Function

End Class
End Namespace
