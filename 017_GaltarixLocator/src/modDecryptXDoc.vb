Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Transformation

''' <summary>
''' Loads protected (encrypted) documents for the locator dialogs: the engine asks for the decryption
''' token while it loads, and the authorization framework hands it.
''' </summary>
Public Module modDecryptXDoc
    ''' <summary>
    ''' Loads the document of a file, unlocking it when it is protected.
    ''' </summary>
    Public Function GetDecryptXDoc(ByVal fileName As String) As CscXDocument
        Dim oXDoc As CscXDocument = New CscXDocument()
        oXDoc.LoadEncrypted(AddressOf OnLoadProtectedXDoc, fileName)
        Return oXDoc
    End Function

    ''' <summary>
    ''' Loads a protected document again from its file, unlocked.
    ''' </summary>
    Public Sub GetDecryptXDoc(ByVal oXDoc As CscXDocument)
        oXDoc.LoadEncrypted(AddressOf OnLoadProtectedXDoc, oXDoc.FileName)
    End Sub

    Private Sub OnLoadProtectedXDoc(ByRef cscDecryptionToken As CscDecryptionToken)
        UnlockEncryptionKey.AuthorizeAndUnlock(cscDecryptionToken)
    End Sub
End Module
