' Represents one page of a mailroom document and mirrors its reject state into the owning
' document's XDocInfo values, so a rejection is visible on the XDoc side as well as through the
' base page. The batch and document references come from the constructor and are dropped by
' Dispose. After that, Reject and Unreject update only the base page.
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.Cascade.XDoc


Public Class MailroomPage
    Inherits ACPage

    Dim _disposed As Boolean = False
    Private m_bCSSLoaded As Boolean = False
    Private m_oValBatch As MailroomBatch
    Private m_oMailDoc As MailroomDocument
    Public Const CSS_PAGE_COPYPATH As String = "TM.CopyPath"

    Public Sub New(ByVal oPage As DBLiteOpt.ACDataElement, ByVal PageIndex As Integer, ByVal oValBatch As MailroomBatch, ByVal oMailDoc As MailroomDocument)
        MyBase.New(oPage, PageIndex, oValBatch)
        m_oValBatch = oValBatch
        m_oMailDoc = oMailDoc
    End Sub

    Public Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Private Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            m_oValBatch = Nothing
            m_oMailDoc = Nothing
            Me._disposed = True
        End If

        MyBase.Dispose()
    End Sub

    Overloads Sub Reject(Optional ByVal sNote As String = "")
        MyBase.Reject(sNote)
        ' Entries are keyed by page index. For PageIndex 3, this sets AC_REJECTED_PAGE3 to "1" and
        ' AC_REJECTED_PAGE_NOTE3 to the note, which may be empty.
        If m_oMailDoc IsNot Nothing AndAlso m_oMailDoc.XDocInfo IsNot Nothing Then
            m_oMailDoc.XDocInfo.XValues.Set("AC_REJECTED_PAGE" + Me.PageIndex.ToString(), "1")
            Dim xValue As CscXValue = m_oMailDoc.XDocInfo.XValues.ItemByName("AC_REJECTED_PAGE" + Me.PageIndex.ToString())
            m_oMailDoc.XDocInfo.XValues.Set(("AC_REJECTED_PAGE_NOTE" + Me.PageIndex.ToString()), sNote)
            xValue = m_oMailDoc.XDocInfo.XValues.ItemByName("AC_REJECTED_PAGE_NOTE" + Me.PageIndex.ToString())
        End If
    End Sub

    Overloads Sub Unreject()
        MyBase.Unreject()
        If m_oMailDoc IsNot Nothing AndAlso m_oMailDoc.XDocInfo IsNot Nothing Then
            ' Each key is checked before it is deleted, so unrejecting a page that was never
            ' rejected leaves the values untouched.
            If m_oMailDoc.XDocInfo.XValues.ItemExists("AC_REJECTED_PAGE" + Me.PageIndex.ToString()) Then
                m_oMailDoc.XDocInfo.XValues.Delete("AC_REJECTED_PAGE" + Me.PageIndex.ToString())
            End If

            If m_oMailDoc.XDocInfo.XValues.ItemExists("AC_REJECTED_PAGE_NOTE" + Me.PageIndex.ToString()) Then
                m_oMailDoc.XDocInfo.XValues.Delete("AC_REJECTED_PAGE_NOTE" + Me.PageIndex.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The empty override replaces the base CSS loading, so pages of this type load no CSS values
    ''' here.
    ''' </summary>
    Public Overrides Sub LoadCSS()
    End Sub

End Class
