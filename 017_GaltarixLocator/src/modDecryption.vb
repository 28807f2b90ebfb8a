Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.XDoc

''' <summary>
''' Loads a protected (encrypted) document for the locator dialogs: the engine asks for a decryption token while it
''' loads, and the authorization framework unlocks it.
''' </summary>
Public Module modDecryption
    ''' <summary>The document of the file, decrypted.</summary>
    Public Function GetDecryptXDoc(fileName As String) As CscXDocument
        Dim xDoc As CscXDocument = New CscXDocumentClass()
        xDoc.LoadEncrypted(AddressOf OnLoadProtectedXDoc, fileName)
        Return xDoc
    End Function

    ''' <summary>Replaces the document by the decrypted one of its file.</summary>
    Public Sub GetDecryptXDoc(ByRef xDoc As CscXDocument)
        xDoc = GetDecryptXDoc(xDoc.FileName)
    End Sub

    Private Sub OnLoadProtectedXDoc(ByRef cscDecryptionToken As CscDecryptionToken)
        Galtarix.Transformation.UnlockEncryptionKey.AuthorizeAndUnlock(cscDecryptionToken)
    End Sub
End Module
