' Wraps the script events that the page and document editing operations raise through the project
' object held in m_oProject. Every instance helper first checks m_bScriptEventsEnabled and returns
' at once, writing a debug entry, when script events are off. Otherwise it calls the matching
' project event between START and END debug entries. Helpers for events before an operation pass a
' ByRef bCancel that tells the caller whether to go ahead, and they force it to True when the
' script call throws. Helpers for events after an operation only notify. In both kinds,
' m_bThrowScriptErrors decides whether a script exception is rethrown or only logged.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Mixed
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Shared
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.AdvZoneLoc
Imports System.Windows.Forms
Imports Galtarix.Cascade.PDFDocument

Partial Public Class BatchEditing
    Implements IDisposable

#Region "Script Events Helper Methods"

    ''' <summary>
    ''' This method is Shared, so it takes the project and both flags as arguments instead of
    ''' reading the instance fields. Unlike the instance helpers it writes script errors to the
    ''' application log instead of the instance log.
    ''' </summary>
    Private Shared Sub RaiseEventAfterRotatePage(ByVal oProject As CscProject, ByVal pXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo,
                                                 ByVal pageIndex As Integer, ByVal rot As CscXDocRotationTypeEnum,
                                                 ByVal bScriptEventsEnabled As Boolean, ByVal bThrowScriptErrors As Boolean)
        ' When script events are off this returns without writing anything, while the instance
        ' helpers below write a debug entry on the same path.
        If Not bScriptEventsEnabled Then
            Return
        End If
        Try
            ' This event has no cancel flag, so nothing in this helper can stop or reverse the
            ' rotation; pageIndex and rot go to the project call exactly as given.
            oProject.RaiseEventAfterRotatePage(pXDocInfo, pageIndex, rot)
        Catch ex As Exception
            ' Only the exception message is logged, so the stack trace of the script failure does
            ' not reach the application log.
            ApplicationLogger.LogError("BatchEditing", "RaiseEventAfterRotatePage", String.Format("Error: {0}", ex.Message))
            If bThrowScriptErrors Then
                ' When bThrowScriptErrors is False, the exception is dropped here after being
                ' written to the application log.
                Throw ex
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reports through bCancel whether the page delete should go ahead: it is False after a script
    ''' call that does not change it, and True when the script call sets it or throws.
    ''' </summary>
    Private Sub RaiseEventBeforeDeletePage(ByVal pXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal pageIndex As Integer, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeDeletePage",
                        String.Format("Returning from RaiseEventBeforeDeletePage as there are no script events"))
            ' On this path bCancel is never assigned, so it keeps whatever value the caller passed
            ' in; a caller must set it before the call rather than rely on this helper.
            Exit Sub
        End If
        ' Reset before the project call so that a True left over from an earlier use of the same
        ' variable cannot cancel this delete; from here only the script call or a caught error can
        ' make it True.
        bCancel = False
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeDeletePage",
                    String.Format("START Raise event before delete page"))
        Try
            ' pageIndex is handed to the script as given; no range check against the document's
            ' page count happens here.
            m_oProject.RaiseEventBeforeDeletePage(pXDocInfo, pageIndex, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeDeletePage",
                        String.Format("Error: {0}", ex.Message))
            ' A failing script counts as a cancel. With m_bThrowScriptErrors False, the caller
            ' returns normally and still sees bCancel True instead of a silent go-ahead.
            bCancel = True
            ' When the exception is rethrown the END debug entry below is skipped, so in the log a
            ' START entry with no matching END marks a rethrown script error.
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeDeletePage",
                    String.Format("END   Raise event before delete page"))
    End Sub

    ''' <summary>
    ''' Notification only: there is no cancel flag. With m_bThrowScriptErrors False, a script error
    ''' leaves nothing the caller can see except the error entry in the instance log.
    ''' </summary>
    Private Sub RaiseEventAfterDeletePage(ByVal pXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal deletedPageIndex As Integer)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterDeletePage",
                        String.Format("Returning from RaiseEventAfterDeletePage as there are no script events"))
            Exit Sub
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterDeletePage",
                    String.Format("START Raise event after delete page"))
        Try
            ' deletedPageIndex is forwarded unchanged; this helper does not compare it with the
            ' document's current page count.
            m_oProject.RaiseEventAfterDeletePage(pXDocInfo, deletedPageIndex)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterDeletePage",
                        String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterDeletePage",
                    String.Format("END   Raise event after delete page"))
    End Sub

    ''' <summary>
    ''' Same cancel contract as RaiseEventBeforeDeletePage, but carries both ends of the move:
    ''' target document and index first, then source document and index.
    ''' </summary>
    Private Sub RaiseEventBeforeMovePage(ByVal pTargetDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal targetPageIndex As Integer,
                                         ByVal pSrcDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal srcPageIndex As Integer, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMovePage",
                        String.Format("Returning from RaiseEventBeforeMovePage as there are no script events"))
            Exit Sub
        End If
        bCancel = False
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMovePage",
                    String.Format("START Raise event before move page"))
        Try
            ' The arguments keep the helper's own order, target before source, so a caller that
            ' swaps the two pairs reports the move backwards to the script.
            m_oProject.RaiseEventBeforeMovePage(pTargetDocInfo, targetPageIndex, pSrcDocInfo, srcPageIndex, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeMovePage",
                        String.Format("Error: {0}", ex.Message))
            ' Example: with m_bThrowScriptErrors False and a script that throws, this method
            ' returns normally with bCancel True and the END debug entry still written.
            bCancel = True
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMovePage",
                    String.Format("END   Raise event before move page"))
    End Sub

    ''' <summary>
    ''' Uses the same target-then-source parameter order as RaiseEventBeforeMovePage, so a caller
    ''' can pass the same four values to both helpers.
    ''' </summary>
    Private Sub RaiseEventAfterMovePage(ByVal pTargetDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal targetPageIndex As Integer,
                                        ByVal pSrcDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal srcPageIndex As Integer)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMovePage",
                        String.Format("Returning from RaiseEventAfterMovePage as there are no script events"))
            Exit Sub
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMovePage",
                    String.Format("START Raise event after move page"))
        Try
            ' There is no cancel flag here, so a script error cannot stop anything; it is only
            ' logged, or rethrown when m_bThrowScriptErrors is True.
            m_oProject.RaiseEventAfterMovePage(pTargetDocInfo, targetPageIndex, pSrcDocInfo, srcPageIndex)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterMovePage",
                        String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMovePage",
                    String.Format("END   Raise event after move page"))
    End Sub

    ''' <summary>
    ''' Same shape and cancel contract as RaiseEventBeforeMovePage, with target document and index
    ''' before source document and index; only the project event differs.
    ''' </summary>
    Private Sub RaiseEventBeforeCopyPage(ByVal pTargetDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal targetPageIndex As Integer,
                                         ByVal pSrcDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal srcPageIndex As Integer, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCopyPage",
                        String.Format("Returning from RaiseEventBeforeCopyPage as there are no script events"))
            Exit Sub
        End If
        bCancel = False
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCopyPage",
                    String.Format("START Raise event before copy page"))
        Try
            m_oProject.RaiseEventBeforeCopyPage(pTargetDocInfo, targetPageIndex, pSrcDocInfo, srcPageIndex, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeCopyPage",
                        String.Format("Error: {0}", ex.Message))
            ' Forcing True before the rethrow decision means a script error counts as a cancel
            ' whether or not the exception then leaves this method.
            bCancel = True
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCopyPage",
                    String.Format("END   Raise event before copy page"))
    End Sub

    ''' <summary>
    ''' Notification counterpart of RaiseEventBeforeCopyPage, taking its parameters in the same
    ''' order.
    ''' </summary>
    Private Sub RaiseEventAfterCopyPage(ByVal pTargetDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal targetPageIndex As Integer,
                                        ByVal pSrcDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal srcPageIndex As Integer)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCopyPage",
                        String.Format("Returning from RaiseEventAfterCopyPage as there are no script events"))
            Exit Sub
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCopyPage",
                    String.Format("START Raise event after copy page"))
        Try
            m_oProject.RaiseEventAfterCopyPage(pTargetDocInfo, targetPageIndex, pSrcDocInfo, srcPageIndex)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterCopyPage",
                        String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCopyPage",
                    String.Format("END   Raise event after copy page"))
    End Sub

    ''' <summary>
    ''' className is ByVal, so anything the project call does with it never returns to the caller,
    ''' unlike sClassname in RaiseEventBeforeSplitDocument and className in
    ''' RaiseEventBeforeAddDocument.
    ''' </summary>
    Private Sub RaiseEventBeforeCopyPageToNewDocument(ByVal srcDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal srcPageIndex As Integer,
                                                      ByVal className As String, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCopyPageToNewDocument",
                        String.Format("Returning from RaiseEventBeforeCopyPageToNewDocument as there are no script events"))
            Exit Sub
        End If
        ' Reset for the same reason as in the other Before helpers: only the script call or a
        ' caught error may turn it True.
        bCancel = False
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCopyPageToNewDocument",
                    String.Format("START Raise event before copy page to new document"))
        Try
            m_oProject.RaiseEventBeforeCopyPageToNewDocument(srcDocInfo, srcPageIndex, className, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeCopyPageToNewDocument",
                        String.Format("Error: {0}", ex.Message))
            bCancel = True
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCopyPageToNewDocument",
                    String.Format("END   Raise event before copy page to new document"))
    End Sub

    ''' <summary>
    ''' This is the only instance helper with no START or END debug entries; it writes only the
    ''' disabled-path entry and error entries.
    ''' </summary>
    Private Sub RaiseEventAfterCopyPageToNewDocument(ByVal srcDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal srcPageIndex As Integer,
                                                     ByVal newXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCopyPageToNewDocument",
                        String.Format("Returning from RaiseEventAfterCopyPageToNewDocument as there are no script events"))
            Exit Sub
        End If
        Try
            ' Source document and page index come first, then the second document info, matching
            ' the order of this helper's parameters.
            m_oProject.RaiseEventAfterCopyPageToNewDocument(srcDocInfo, srcPageIndex, newXDocInfo)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterCopyPageToNewDocument",
                        String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same cancel contract as the page helpers, with a whole document as the subject instead of a
    ''' page.
    ''' </summary>
    Private Sub RaiseEventBeforeDeleteDocument(ByVal pXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeDeleteDocument",
                        String.Format("Returning from RaiseEventBeforeDeleteDocument as there are no script events"))
            Exit Sub
        End If
        bCancel = False
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeDeleteDocument",
                    String.Format("START Raise event before delete document"))
        Try
            ' The script receives bCancel already set to False and can set it True to stop the
            ' delete; a thrown error sets it True in the Catch below.
            m_oProject.RaiseEventBeforeDeleteDocument(pXDocInfo, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeDeleteDocument",
                        String.Format("Error: {0}", ex.Message))
            bCancel = True
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeDeleteDocument",
                    String.Format("END   Raise event before delete document"))
    End Sub

    ''' <summary>
    ''' Takes a parent folder and an index rather than a document info, so the script gets a
    ''' position within the folder instead of a document object.
    ''' </summary>
    Private Sub RaiseEventAfterDeleteDocument(ByVal pParentFolder As Galtarix.Cascade.XDoc.CscXFolder, ByVal deletedDocumentIndex As Integer)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterDeleteDocument",
                        String.Format("Returning from RaiseEventAfterDeleteDocument as there are no script events"))
            Exit Sub
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterDeleteDocument",
                    String.Format("START Raise event after delete document"))
        Try
            ' deletedDocumentIndex is forwarded unchanged; no check against the folder's current
            ' document count happens here.
            m_oProject.RaiseEventAfterDeleteDocument(pParentFolder, deletedDocumentIndex)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterDeleteDocument",
                        String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterDeleteDocument",
                    String.Format("END   Raise event after delete document"))
    End Sub

    ''' <summary>
    ''' sClassname is ByRef and goes straight into the project call, so if that call writes to it
    ''' the caller's variable holds the new value once this returns.
    ''' </summary>
    Private Sub RaiseEventBeforeSplitDocument(ByVal pSrcXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal pageIndex As Integer,
                                              ByRef sClassname As String, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeSplitDocument",
                        String.Format("Returning from RaiseEventBeforeSplitDocument as there are no script events"))
            Exit Sub
        End If
        bCancel = False
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeSplitDocument",
                    String.Format("START Raise event before split document"))
        Try
            ' bCancel was set to False just above, so it comes back True only when the script call
            ' sets it or the Catch below runs.
            m_oProject.RaiseEventBeforeSplitDocument(pSrcXDocInfo, pageIndex, sClassname, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeSplitDocument",
                        String.Format("Error: {0}", ex.Message))
            ' sClassname is not reset on error, so after a swallowed exception it holds whatever
            ' it held when the script call failed.
            bCancel = True
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeSplitDocument",
                    String.Format("END   Raise event before split document"))
    End Sub

    ''' <summary>
    ''' Two document infos are passed in the same first-then-second order as this helper's
    ''' parameters.
    ''' </summary>
    Private Sub RaiseEventAfterSplitDocument(ByVal pFirstXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal pSecondXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterSplitDocument",
                        String.Format("Returning from RaiseEventAfterSplitDocument as there are no script events"))
            Exit Sub
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterSplitDocument",
                    String.Format("START Raise event after split document"))
        Try
            m_oProject.RaiseEventAfterSplitDocument(pFirstXDocInfo, pSecondXDocInfo)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterSplitDocument",
                        String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterSplitDocument",
                    String.Format("END   Raise event after split document"))
    End Sub

    ''' <summary>
    ''' Carries the document plus target folder and index, then source folder and index; the same
    ''' order is used by the project call and by RaiseEventAfterMoveDocument.
    ''' </summary>
    Private Sub RaiseEventBeforeMoveDocument(ByVal pXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal pTargetFolder As Galtarix.Cascade.XDoc.CscXFolder,
                                             ByVal targetDocIndex As Integer, ByVal pSrcFolder As Galtarix.Cascade.XDoc.CscXFolder, ByVal srcDocIndex As Integer, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMoveDocument",
                        String.Format("Returning from RaiseEventBeforeMoveDocument as there are no script events"))
            Exit Sub
        End If
        bCancel = False
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMoveDocument",
                    String.Format("START Raise event before move document"))
        Try
            ' All five subject arguments are forwarded unchanged; no index is checked against its
            ' folder's document count here.
            m_oProject.RaiseEventBeforeMoveDocument(pXDocInfo, pTargetFolder, targetDocIndex, pSrcFolder, srcDocIndex, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeMoveDocument",
                        String.Format("Error: {0}", ex.Message))
            ' As in the other Before helpers, an error cancels the move, both when it is rethrown
            ' and when it is only logged.
            bCancel = True
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMoveDocument",
                    String.Format("END   Raise event before move document"))
    End Sub

    ''' <summary>
    ''' Notification counterpart of RaiseEventBeforeMoveDocument with the same argument order; a
    ''' caller can reuse the same values for both.
    ''' </summary>
    Private Sub RaiseEventAfterMoveDocument(ByVal pXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal pTargetFolder As Galtarix.Cascade.XDoc.CscXFolder,
                                            ByVal targetDocIndex As Integer, ByVal pSrcFolder As Galtarix.Cascade.XDoc.CscXFolder, ByVal srcDocIndex As Integer)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMoveDocument",
                        String.Format("Returning from RaiseEventAfterMoveDocument as there are no script events"))
            Exit Sub
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMoveDocument",
                    String.Format("START Raise event after move document"))
        Try
            m_oProject.RaiseEventAfterMoveDocument(pXDocInfo, pTargetFolder, targetDocIndex, pSrcFolder, srcDocIndex)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterMoveDocument",
                        String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMoveDocument",
                    String.Format("END   Raise event after move document"))
    End Sub

    ''' <summary>
    ''' Same cancel contract as the other Before helpers, applied to a pair of documents given in
    ''' first-then-second order.
    ''' </summary>
    Private Sub RaiseEventBeforeMergeDocument(ByVal pFirstXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal pSecondXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMergeDocument",
                        String.Format("Returning from RaiseEventBeforeMergeDocument as there are no script events"))
            Exit Sub
        End If
        bCancel = False
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMergeDocument",
                    String.Format("START Raise event before merge document"))
        Try
            ' bCancel enters the script call as False, so a True afterwards comes only from the
            ' script call itself or from the Catch below.
            m_oProject.RaiseEventBeforeMergeDocument(pFirstXDocInfo, pSecondXDocInfo, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeMergeDocument",
                        String.Format("Error: {0}", ex.Message))
            bCancel = True
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMergeDocument",
                    String.Format("END   Raise event before merge document"))
    End Sub

    ''' <summary>
    ''' Notification only; takes one document info and one page index rather than the two documents
    ''' passed to RaiseEventBeforeMergeDocument.
    ''' </summary>
    Private Sub RaiseEventAfterMergeDocument(ByVal pMergedDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal mergedPageIndex As Integer)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMergeDocument",
                        String.Format("Returning from RaiseEventAfterMergeDocument as there are no script events"))
            Exit Sub
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMergeDocument",
                    String.Format("START Raise event after merge document"))
        Try
            ' mergedPageIndex is forwarded unchanged with no range check in this helper.
            m_oProject.RaiseEventAfterMergeDocument(pMergedDocInfo, mergedPageIndex)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterMergeDocument",
                        String.Format("Error: {0}", ex.Message))
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMergeDocument",
                    String.Format("END   Raise event after merge document"))
    End Sub

    ''' <summary>
    ''' className is ByRef and goes straight into the project call, so if that call writes to it the
    ''' caller's variable holds the new class name afterwards.
    ''' </summary>
    Private Sub RaiseEventBeforeAddDocument(ByRef className As String, ByVal totalPageCount As Integer, ByRef bCancel As Boolean)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeAddDocument",
                        String.Format("Returning from RaiseEventBeforeAddDocument as there are no script events"))
            Exit Sub
        End If
        ' Unlike every other Before helper in this region, bCancel is not set to False here, so
        ' the value the caller passes in is what the script call receives and what comes back
        ' unless that call or an error changes it.
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeAddDocument",
                    String.Format("START Raise event before add document"))
        Try
            m_oProject.RaiseEventBeforeAddDocument(className, totalPageCount, bCancel)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeAddDocument",
                        String.Format("Error: {0}", ex.Message))
            ' An error still forces True, the same as in the other Before helpers, so a failing
            ' script cancels the add whatever bCancel held on entry.
            bCancel = True
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeAddDocument",
                    String.Format("END   Raise event before add document"))
    End Sub

    ''' <summary>
    ''' Notification only; the script receives just the document info and has no way to cancel
    ''' through this helper.
    ''' </summary>
    Private Sub RaiseEventAfterAddDocument(ByVal pXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo)
        If Not m_bScriptEventsEnabled Then
            InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterAddDocument",
                        String.Format("Returning from RaiseEventAfterAddDocument as there are no script events"))
            Exit Sub
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterAddDocument",
                    String.Format("START Raise event after add document"))
        Try
            m_oProject.RaiseEventAfterAddDocument(pXDocInfo)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterAddDocument",
                        String.Format("Error: {0}", ex.Message))
            ' With m_bThrowScriptErrors True the exception leaves this method before the END debug
            ' entry is written, as in every instance helper that has one.
            If m_bThrowScriptErrors Then
                Throw ex
            Else
                ' Ignore error. Already logged.
            End If
        End Try
        InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterAddDocument",
                    String.Format("END   Raise event after add document"))
    End Sub

#End Region

End Class
