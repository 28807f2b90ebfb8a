Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.XDoc

Namespace Anchoring
    ''' <summary>
    ''' A page of the reference document as the anchor properties dialog shows it: its bitonal image and its
    ''' resolution, and the number of pages of the document. A page index of -1 (or past the end) is the last page.
    ''' </summary>
    Public Class ReferencePage
        Implements IDisposable

        Public Property BitonalImage As CscImage
        Public Property XResolution As Integer
        Public Property YResolution As Integer
        Public Property DocumentPageCount As Integer

        Public Sub InitFromXDocument(xDoc As Galtarix.Cascade.XDoc.CscXDocument, pageIndex As Integer, colorConversion As ICscColorConversion)
            DocumentPageCount = xDoc.CDoc.Pages.Count
            If pageIndex < 0 OrElse pageIndex >= DocumentPageCount Then pageIndex = DocumentPageCount - 1
            BitonalImage = CType(xDoc.CDoc.Pages.ItemByIndex(pageIndex).GetBitonalImage(colorConversion), CscImage)
            XResolution = CInt(BitonalImage.XResolution)
            YResolution = CInt(BitonalImage.YResolution)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            BitonalImage = Nothing
        End Sub
    End Class
End Namespace
