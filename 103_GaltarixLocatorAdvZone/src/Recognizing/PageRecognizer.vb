' Runs OCR on an XDocument, either on one page or on the whole document, and then saves it
' encrypted. Each entry point first sets the pages' ExecuteOCR flags and then calls PerformOcr.
' There an MpsPageRecognizing engine fetches recognition profiles by id through a callback onto
' the injected IRecognitionProfiles. Whole-document OCR first removes every existing
' representation.
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator.AdvZone.Interfaces
Imports Galtarix.Memphis.Forms
Imports Galtarix.Transformation

Namespace Recognizing
Partial Public Class PageRecognizer

    Private ReadOnly _recognitionProfiles As IRecognitionProfiles

    ''' <summary>
    ''' This sentinel is passed straight to Recognize; MarkPageForOcr would treat such a negative
    ''' index as a no-op.
    ''' </summary>
    Private Const OCR_ON_ALL_PAGES_INDEX As Integer = -1

    Public Sub New(recognitionProfiles As IRecognitionProfiles)
        _recognitionProfiles = recognitionProfiles
    End Sub

    Public Sub PerformOcrOnPage(xDoc As CscXDocument, pageIndex As Integer)
        ' Flags must be set before PerformOcr, because recognition acts on the marked pages.
        MarkPageForOcr(xDoc, pageIndex)
        PerformOcr(xDoc, pageIndex)
    End Sub

    Public Sub PerformOcrOnDocument(xDoc As CscXDocument)
        RemoveExistingRepresentations(xDoc)
        MarkAllPagesForOcr(xDoc)
        PerformOcr(xDoc, OCR_ON_ALL_PAGES_INDEX)
    End Sub

#Region "Callbacks"
    ''' <summary>
    ''' SaveEncrypted calls this to get the decryption token authorized and unlocked before it
    ''' writes the document.
    ''' </summary>
    Private Sub OnXDocument_SaveProtectedXDoc(ByRef cscDecryptionToken As Cascade.XDoc.CscDecryptionToken)
        UnlockEncryptionKey.AuthorizeAndUnlock(cscDecryptionToken)
    End Sub

    Private Sub PageRecognizing_OnGetRecogProfileByID(profileId As Integer,
                                                      ByRef ppProfile As IMpsRecogProfile)
        ' The engine asks for profiles by id during Recognize, and they are resolved from the
        ' injected profiles.
        ppProfile = _recognitionProfiles.GetRecogProfileById(profileId)
    End Sub
#End Region

#Region "Performing OCR"
    ''' <summary>
    ''' Recognizes the pages marked for OCR (pageIndex -1: all pages) with the project's default page profile and
    ''' saves the document with its new text representation.
    ''' </summary>
    Private Sub PerformOcr(xDoc As CscXDocument, pageIndex As Integer)
        Dim pageRecognizing As MpsPageRecognizing = New MpsPageRecognizing()
        ' The handler is attached before Init so profile lookups are answered, and the Finally
        ' removes it even if Init or Recognize throws.
        AddHandler pageRecognizing.OnGetRecogProfileByID, AddressOf PageRecognizing_OnGetRecogProfileByID
        Try
            pageRecognizing.Init()
            pageRecognizing.Recognize(xDoc, _recognitionProfiles.GetDefaultPageProfile(), pageIndex)
            pageRecognizing.Deinit()
        Finally
            RemoveHandler pageRecognizing.OnGetRecogProfileByID, AddressOf PageRecognizing_OnGetRecogProfileByID
        End Try
        ' The save sits outside the Try, so it runs only when recognition did not throw.
        xDoc.SaveEncrypted(AddressOf OnXDocument_SaveProtectedXDoc)
    End Sub
#End Region

#Region "Marking pages for OCR"
    Private Sub MarkAllPagesForOcr(xDoc As CscXDocument)
        For i = 0 To xDoc.CDoc.Pages.Count - 1
            xDoc.CDoc.Pages(i).ExecuteOCR = True
        Next
    End Sub

    Private Sub MarkPageForOcr(xDoc As CscXDocument, pageIndex As Integer)
        ' A negative index leaves all flags unchanged.
        If Not pageIndex >= 0 Then
            Return
        End If
        ' Every page is unflagged first, so only the requested page is recognized: index 2 of four
        ' pages leaves only page 2 flagged. SuppressOCR is also cleared on that page so that it is
        ' not excluded.
        For i = 0 To xDoc.CDoc.Pages.Count - 1
            xDoc.CDoc.Pages(i).ExecuteOCR = False
        Next
        xDoc.CDoc.Pages(pageIndex).SuppressOCR = False
        xDoc.CDoc.Pages(pageIndex).ExecuteOCR = True
    End Sub

#End Region

#Region "Removing existing representations"
    Private Sub RemoveExistingRepresentations(cscXDocument As CscXDocument)
        ' Removing from last to first keeps the indices still to be removed valid.
        For i = cscXDocument.Representations.Count - 1 To 0 Step -1
            cscXDocument.Representations.Remove(i)
        Next
    End Sub
#End Region

End Class
End Namespace
