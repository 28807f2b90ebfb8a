''' <summary>
''' Supplies the default rejection notes for a module id, read from localized resources. Validation
''' gets five notes, verification three and document review five. Any other id gets an empty list
''' rather than Nothing.
''' </summary>
Public Class DefaultRejectionNotes
	Public Shared Function GetRejectionNotes(ByVal moduleId As String) As List(Of String)
		' A new list is built on every call, so a caller can change it without affecting other
		' callers.
		Dim notes As New List(Of String)
		Select Case moduleId
			Case "LCI.Validation"
				notes.Add(My.Resources.DefaultRejectionNotes_lng.Validation_DefNote1)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.Validation_DefNote2)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.Validation_DefNote3)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.Validation_DefNote4)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.Validation_DefNote5)
			Case "Galtarix.Verification"
				notes.Add(My.Resources.DefaultRejectionNotes_lng.Verification_DefNote1)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.Verification_DefNote2)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.Verification_DefNote3)
			Case "Galtarix.DocumentReview"
				notes.Add(My.Resources.DefaultRejectionNotes_lng.DocReview_DefNote1)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.DocReview_DefNote2)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.DocReview_DefNote3)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.DocReview_DefNote4)
				notes.Add(My.Resources.DefaultRejectionNotes_lng.DocReview_DefNote5)
		End Select
		Return notes
	End Function
End Class
