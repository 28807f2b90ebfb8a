' Handles the review control's consistency-checked event for the last selected document. If the
' document has not been checked yet, it runs the consistency check, and it re-extracts the
' document when a refresh is requested and a __DOCGUID value exists. If the document is rejected
' and closed, it rejects the document and its batch and then reinitialises the GUI.
Imports Galtarix.Cascade.Image2.Annotation
Imports Galtarix.AC7.BatchData
Imports Galtarix.Cascade.Image2
Imports Galtarix.Cascade.XDoc


Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

#Region "Implements Overrides"

#Region " CtlDocumentReview1_DocumentConsistencyChecked "

    Private Sub CtlDocumentReview1_DocumentConsistencyChecked(ByVal sender As Object, ByVal e As Galtarix.DocumentReview.DocumentConsistencyCheckedEventArgs)
        ' A negative index skips all handling.
        If e.LastSelectedDocGlobalIndex >= 0 Then
            Dim batchGlobalIndex As String = String.Empty
            If Not e.IsDocConsistencyChecked Then
                Dim doc As CscXDocInfo = CtlDocumentReview1.XFolder.GetDocInfoByGlobalIndex(e.LastSelectedDocGlobalIndex)
                CheckConsistency(doc, e.IsRejectedAndClosed, e.MustRefreshDocument, batchGlobalIndex)
                If e.MustRefreshDocument AndAlso doc.XValues.ItemExists("__DOCGUID") Then
                    ForceExtraction(doc)
                End If
            End If
            ' Set on both paths, whether or not the check ran here.
            e.IsDocConsistencyChecked = True
            If e.IsRejectedAndClosed Then
                ' batchGlobalIndex is still empty here whenever the check was skipped.
                Reject(e.LastSelectedDocGlobalIndex, batchGlobalIndex, False)
                InternalRejectBatch(batchGlobalIndex)
                InitGUI(True)
            End If
        End If
    End Sub

#End Region 'CtlDocumentReview1_DocumentConsistencyChecked

#End Region 'Implements Overrides

End Class
