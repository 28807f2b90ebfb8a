' Reports whether OCR has already run on a page; a document with no representation counts as not
' recognized.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

Namespace Recognizing
Public Class OcrChecker

    Public Shared Function HasOcrBeenPerformedOnPage(xdoc As CscXDocument, pageIndex As Integer) As Boolean
        ' An index at or past the page count yields False.
        Return HasSomeRepresentation(xdoc) AndAlso pageIndex < xdoc.Pages.Count AndAlso
               xdoc.Pages(pageIndex).OCRPerformed
    End Function

    Public Shared Function HasSomeRepresentation(cscXDocument As CscXDocument) As Boolean
        Return cscXDocument.Representations.Count > 0
    End Function

End Class
End Namespace
