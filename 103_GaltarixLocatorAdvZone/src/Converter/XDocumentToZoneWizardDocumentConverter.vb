' Builds a zone wizard document from an XDocument, taking the page count and resolution from its
' pages. Bitonal image retrieval and OCR are handed over as callbacks, so the wizard can request
' them per page later. The OCR callback skips pages that already have OCR, otherwise runs a
' PageRecognizer with the project's recognition profiles, and shows any failure in a message box.
Imports Galtarix.Cascade.Forms
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator.AdvZone.Interfaces
Imports Galtarix.Locator.AdvZone.Recognizing
Imports Galtarix.Locator.ZoneWizard.Interfaces
Imports Galtarix.Shared

Namespace Converter
Public Class XDocumentToZoneWizardDocumentConverter
    Public Shared Function ToZoneWizardDocument(cscProject As CscProject, xDoc As CscXDocument, sampleDocumentIndex As Integer,
                                                getBitonalImageFunc As Func(Of Integer, Integer, Galtarix.Cascade.Image.ICscImage)) _
    As IZoneWizardDocument

        Dim document As ICscXDocument = xDoc
        Dim cscCDocPages As ICscCDocPages = document.CDoc.Pages
        Dim pageCount = cscCDocPages.Count
        ' Only the first page's XRes and YRes set the resolution, so the document needs at least
        ' one page.
        Dim targetResolution = New Locator.Viewer.Resolution(cscCDocPages.ItemByIndex(0).XRes, cscCDocPages.ItemByIndex(0).YRes)
        ' The lambda captures xDoc and cscProject, so no OCR runs here; it runs when the wizard
        ' invokes it with a page index.
        Dim performOcrAction As Action(Of Integer) = Sub(pageIndex) PerformOcrOnPage(xDoc, pageIndex, cscProject)

        Return New Locator.ZoneWizard.ZoneWizardDocument(document.FileName, sampleDocumentIndex, pageCount, targetResolution, getBitonalImageFunc, performOcrAction) With {
            .RightToLeft = IsDocumentRightToLeft(xDoc)
        }
    End Function

#Region "Performing on the XDoc OCR"

    Private Shared Sub PerformOcrOnPage(xDoc As CscXDocument, pageIndex As Integer, cscProject As CscProject)
        ' Skips recognizing and re-saving a page that already has OCR.
        If OcrChecker.HasOcrBeenPerformedOnPage(xDoc, pageIndex) Then
            Return
        End If

        Dim recognitionProfiles As IRecognitionProfiles = New Globals.RecognitionProfilesWrapper(cscProject.RecogProfiles)
        Dim recognizer = New PageRecognizer(recognitionProfiles)

        Try
            recognizer.PerformOcrOnPage(xDoc, pageIndex)
        Catch ex As Exception
            ' The exception is shown but not rethrown, so the wizard carries on after a failed
            ' OCR.
            MessageBox.Show(ex.Message, AppTitle)
        End Try
    End Sub

    Private Shared Function IsDocumentRightToLeft(xDocument As CscXDocument) As Boolean
        ' Text direction comes from the first page of the first representation; with no
        ' representation or no page it falls back to False.
        Return If(xDocument.Representations.Count > 0 AndAlso xDocument.Representations(0).Pages.Count > 0,
                  xDocument.Representations(0).Pages(0).RightToLeft, False)
    End Function

#End Region
End Class
End Namespace
