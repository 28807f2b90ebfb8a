Imports Galtarix.Capture.BatchData
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image

Namespace Galtarix.Capture.Mailroom.BatchData

    ''' <summary>
    ''' Validation specific implementation of validation page.
    ''' </summary>
    Public Class MailroomPage
        Inherits ACPage

        Private m_oValBatch As MailroomBatch
        Private m_oMailDoc As MailroomDocument
        Private m_bCSSLoaded As Boolean = False
        Private _disposed As Boolean = False

#Region " Initialization "
        ''' <summary>
        ''' Validation page constructor.
        ''' </summary>
        ''' <param name="oPage">Reference to Batch Pages collection.</param>
        ''' <param name="oMailDoc">Reference to parent document.</param>
        Public Sub New(ByVal oPage As DBLiteOpt.ACDataElement, ByVal PageIndex As Integer, ByVal oValBatch As MailroomBatch, ByVal oMailDoc As MailroomDocument)
            MyBase.New(oPage, PageIndex, oValBatch)

            ' The batch is stored before anything else because every log call in this class,
            ' including the one below, goes through it.
            m_oValBatch = oValBatch
            m_oMailDoc = oMailDoc
            m_oValBatch.InternalLog(Galtarix.Mailroom.Logger.LogLevels.MR_LOG_DIAGNOSTIC_INFO, "MailroomPage.CTOR", "Initializing object for MailroomPage", False)
        End Sub

        ''' <summary>
        ''' Do not make this method Overridable (virtual in C++).
        ''' A derived class should not be able To override this method.
        ''' </summary>
        ''' <remarks>DisposeData the main objects. In a better approach, you can objects if it is above certain size.</remarks>
        Public Overloads Sub Dispose()
            Dispose(True)
            ' Take yourself off the Finalization queue 
            ' to prevent finalization code for this object
            ' from executing a second time.
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Dispose(ByVal disposing As Boolean) executes in two distinct scenarios.
        ''' If disposing equals true, the method has been called directly
        ''' Or indirectly by a user's code. Managed and unmanaged resources
        ''' can be disposed.
        ''' If disposing equals false, the method has been called by the
        ''' runtime from inside the finalizer, and you should not reference
        ''' other objects. Only unmanaged resources can be disposed.
        ''' </summary>
        Private Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not m_oValBatch Is Nothing Then m_oValBatch.InternalLog(Galtarix.Mailroom.Logger.LogLevels.MR_LOG_DIAGNOSTIC_INFO, "MailroomPage.Dispose", "Disposing all managed and unmanaged resources", False)
            ' The flag only guards clearing the references. The log call above runs while the
            ' batch is still set, and the base Dispose below runs on every call.
            If Not Me._disposed Then
                m_oValBatch = Nothing
                m_oMailDoc = Nothing
                Me._disposed = True
            End If
            MyBase.Dispose()
        End Sub

#End Region

        ''' <summary>
        ''' Reject function
        ''' </summary>
        Public Overloads Sub Reject(Optional ByVal sNote As String = "")
            m_oValBatch.InternalLog(Galtarix.Mailroom.Logger.LogLevels.MR_LOG_DIAGNOSTIC_INFO, "MailroomPage.Reject", "START " & String.Format("Rejects the page directly in Capture with the given note text: {0}", sNote), False)
            ' The base rejection always happens. The document values are written only when both
            ' the parent document and its XDocInfo exist.
            MyBase.Reject(sNote)
            If (Not m_oMailDoc Is Nothing) Then
                If (Not m_oMailDoc.XDocInfo Is Nothing) Then
                    With m_oMailDoc.XDocInfo
                        ' Reject page
                        Call .XValues.Set("AC_REJECTED_PAGE" & Me.PageIndex.ToString(), "1")
                        Dim RejectedPageValue = .XValues.ItemByName("AC_REJECTED_PAGE" & Me.PageIndex.ToString())
                        ' Set reject note
                        Call .XValues.Set("AC_REJECTED_PAGE_NOTE" & Me.PageIndex.ToString(), sNote)
                        Dim RejectedPageNoteValue = .XValues.ItemByName("AC_REJECTED_PAGE_NOTE" & Me.PageIndex.ToString())
                    End With
                End If
            End If
            m_oValBatch.InternalLog(Galtarix.Mailroom.Logger.LogLevels.MR_LOG_DIAGNOSTIC_INFO, "MailroomPage.Reject", "END   " & String.Format("Rejects the page directly in Capture with the given note text: {0}", sNote), False)
        End Sub

        ''' <summary>
        ''' UnReject function
        ''' </summary>
        Public Overloads Sub Unreject()
            m_oValBatch.InternalLog(Galtarix.Mailroom.Logger.LogLevels.MR_LOG_DIAGNOSTIC_INFO, "MailroomPage.Unreject", "START Unrejects the page directly in Capture", False)
            ' This mirrors Reject: the base state is cleared first, then the document values.
            MyBase.Unreject()
            If (Not m_oMailDoc Is Nothing) Then
                If (Not m_oMailDoc.XDocInfo Is Nothing) Then
                    With m_oMailDoc.XDocInfo
                        ' Remove reject page keyword
                        If .XValues.ItemExists("AC_REJECTED_PAGE" & Me.PageIndex.ToString()) Then
                            Call .XValues.Delete("AC_REJECTED_PAGE" & Me.PageIndex.ToString())
                        End If
                        If .XValues.ItemExists("AC_REJECTED_PAGE_NOTE" & Me.PageIndex.ToString()) Then
                            Call .XValues.Delete("AC_REJECTED_PAGE_NOTE" & Me.PageIndex.ToString())
                        End If
                    End With
                End If
            End If
            m_oValBatch.InternalLog(Galtarix.Mailroom.Logger.LogLevels.MR_LOG_DIAGNOSTIC_INFO, "MailroomPage.Unreject", "END   Unrejects the page directly in Capture", False)
        End Sub

        ''' <summary>
        ''' LoadCSS function
        ''' </summary>
        Public Overrides Sub LoadCSS()

        End Sub

    End Class
End Namespace
