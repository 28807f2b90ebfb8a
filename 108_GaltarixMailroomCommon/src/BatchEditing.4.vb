' Handles interactive edits to documents in the batch folder tree: moving a page, recording
' clipboard state, changing a document's class and confirming it. Each editing function follows
' the same sequence. It finds the document info by global index and raises a host event and then a
' project-script event, either of which can cancel. It then sets the folder access permissions to
' all bits and applies the change through m_oScriptBatch. Finally it raises after-events and asks
' listeners to save the document and root folder, while a Finally block restores the earlier
' permissions. The clipboard methods only set the shared action, object type and object fields;
' they move no data.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Logger

Partial Public Class BatchEditing
	Implements IDisposable

#Region "Page Editing"

#Region "Move"
	''' <summary>
	''' Returns True only when the move completes. It returns False when a document is missing or
	''' read-only, when the page would stay where it is, when the source page is out of range, or
	''' when an event cancels. bMoveCanceled is set only in the cancel case, so callers can tell a
	''' veto from the other failures.
	''' </summary>
	Public Function MovePage(ByVal nFromGlobalDocIndex As Integer, ByVal nFromPageIndex As Integer, ByVal nToGlobalDocIndex As Integer,
													 ByVal nToPageIndex As Integer, ByRef bMoveCanceled As Boolean, Optional ByVal bValidate As Boolean = False) As Boolean
		InternalLog(LogLevels.Debug, "BatchEditing.MovePage", String.Format("START Move Page", New Object() {}))
		InternalCheckInitialization()

		Const FORMAT_TEXT As String = "MovePage(nFromGlobalDocIndex={0}, nFromPageIndex={1}, nToGlobalDocIndex={2}, nToPageIndex={3})"
		Dim bCancel As Boolean
		Dim nOldFolderAccessPermission As UInteger
		Dim FromDocInfo, ToDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
		Dim sTraceText As String
		Dim sFromDocFileName As String
		Dim sToDocFileName As String
		Dim sMergedDocFileName As String

		'for logging
		sTraceText = String.Format(FORMAT_TEXT, nFromGlobalDocIndex, nFromPageIndex, nToGlobalDocIndex, nToPageIndex)
		InternalLog(LogLevels.Debug, "BatchEditing.MovePage", sTraceText)

		bMoveCanceled = False

		FromDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nFromGlobalDocIndex)
		If (FromDocInfo Is Nothing) Then Return False

		If (FromDocInfo.IsPageStructureReadOnly) Then
			RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)

			Return False
		End If

		If (nFromGlobalDocIndex = nToGlobalDocIndex) Then
			ToDocInfo = FromDocInfo
			' Within one document, a forward move shifts later pages down once the page is taken
			' out, so the target drops by one. For example, in a 5-page document, from 1 to 4
			' becomes 3, and from 1 to 5 (just past the end) becomes 4, the last page.
			If (nFromPageIndex < nToPageIndex And nToPageIndex <= FromDocInfo.PageCount) Then nToPageIndex -= 1

			' Checked after the adjustment, so a move from 2 to 3 becomes 2 to 2 and is treated as
			' a no-op. bMoveCanceled stays False in that case.
			If (nFromPageIndex = nToPageIndex) Then

				InternalLog(LogLevels.Debug, "BatchView.MovePage", "Error: nFromPageIndex = nToPageIndex in the same document. Move canceled.")
				Return False
			End If
		Else
			ToDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nToGlobalDocIndex)
		End If

		If (ToDocInfo Is Nothing) Then Return False

		If (ToDocInfo.IsPageStructureReadOnly) Then
			RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)

			Return False
		End If

		bCancel = False

		' Only the source page index is range-checked here; the target index is passed to the
		' events and the move calls as it is.
		If (nFromPageIndex >= FromDocInfo.PageCount) Then
			InternalLog(LogLevels.Debug, "BatchView.OnMovePage", "Error: nFromPageIndex >= oSrcXDocInfo.PageCount")
			Return False
		End If

		'Invoke event to allow script action
		RaiseEvent BeforeMovePage(ToDocInfo, nToPageIndex, FromDocInfo, nFromPageIndex, bCancel)

		' A veto from a host handler stops the move before the script event is raised.
		If bCancel Then
			bMoveCanceled = True
			Return False
		End If

		'Invoke project script event
		RaiseEventBeforeMovePage(ToDocInfo, nToPageIndex, FromDocInfo, nFromPageIndex, bCancel)

		' The script event gets the same flag, so the project script can also cancel before
		' anything changes.
		If bCancel Then
			bMoveCanceled = True
			Return False
		End If

		' Raised only once both events have let the move go ahead, and before any structure
		' changes.
		RaiseEvent ClearClipboard(eBatchOperation.Move, ObjectType.Page)

		' The current permissions are saved before all bits are set, and the Finally block puts
		' them back even if the move throws.
		nOldFolderAccessPermission = m_oRootXFolder.GetFolderAccessPermissions

		InternalLog(LogLevels.Debug, "BatchEditing.MovePage", String.Format("Set folder access permissions with value: {0}", _
						 &HFFFFFFFFUI))

		m_oRootXFolder.SetFolderAccessPermissions(&HFFFFFFFFUI)

		Try
			' The file names are captured before any change, because the merge branch drops
			' FromDocInfo. They are used later in the rename log text and to decide whether the
			' target needs its own validation.
			sFromDocFileName = FromDocInfo.FileName
			sToDocFileName = ToDocInfo.FileName

			If nFromGlobalDocIndex = nToGlobalDocIndex Then
				'It is a move inside the XDocument
				InternalLog(LogLevels.Info, "BatchEditing.MovePage",
								 String.Format("START Move page inside the document from index {0} to {1}", nFromPageIndex, _
												nToPageIndex))

				m_oScriptBatch.MovePage(FromDocInfo, nFromPageIndex, nToPageIndex)

				InternalLog(LogLevels.Info, "BatchEditing.MovePage",
								 String.Format("END   Move page inside the document from index {0} to {1}", nFromPageIndex, _
												nToPageIndex))
			ElseIf FromDocInfo.PageCount > 1 Then
				' The source keeps at least one page, so the page is moved across and both
				' documents remain.
				InternalLog(LogLevels.Info, "BatchEditing.MovePage",
														 String.Format("START Move page from index {0} to {1}", nFromPageIndex, _
												nToPageIndex))
				m_oScriptBatch.MovePageTo(FromDocInfo, nFromPageIndex, ToDocInfo, nToPageIndex)
				InternalLog(LogLevels.Info, "BatchEditing.MovePage", _
														 String.Format("END   Move page from index {0} to {1}", nFromPageIndex, nToPageIndex))
			Else
				' The source has only this page, so the whole source document is merged into the
				' target and then removed. Listeners are told before it disappears.
				InternalLog(LogLevels.Debug, "BatchEditing.MovePage", _
										 String.Format("Raise event BeforeRemoveXDocInfo", New Object() {}))
				RaiseEvent BeforeRemoveXDocInfo(FromDocInfo)

				' The name is kept so the deletion request can still refer to the file after the
				' merge.
				sMergedDocFileName = FromDocInfo.FileName

				'it is the complete move of one page
				InternalLog(LogLevels.Info, "BatchEditing.MovePage", _
										 String.Format("START Merge documents", New Object() {}))
				m_oScriptBatch.MergeDocuments(ToDocInfo, FromDocInfo)
				InternalLog(LogLevels.Info, "BatchEditing.MovePage", _
										 String.Format("END   Merge documents", New Object() {}))

				InternalLog(LogLevels.Debug, "BatchEditing.MovePage", _
										 String.Format("Delete XDocument: {0}", sMergedDocFileName))
				RaiseEvent DeleteXDocument(sMergedDocFileName, eBatchOperation.Move, eInfo.PageOutOfDocument)

				' Clearing the reference makes the later rename, validation and save steps skip
				' the source, which no longer exists. AfterMovePage then receives Nothing as the
				' source.
				FromDocInfo = Nothing

				'now move the page to its new target position
				If (nToPageIndex < ToDocInfo.PageCount - 1) Then
					InternalLog(LogLevels.Info, "BatchEditing.MovePage", _
											 String.Format("START Move page when page index is different from the last position", New Object() {}))

					' The merged page is taken to be last, at index PageCount - 1. It is moved
					' only if the requested index is earlier. For example, a 3-page target becomes
					' 4 pages: an index of 1 moves page 3 to 1, while an index of 3 leaves it in
					' place.
					m_oScriptBatch.MovePage(ToDocInfo, ToDocInfo.PageCount - 1, nToPageIndex)

					InternalLog(LogLevels.Info, "BatchEditing.MovePage", _
											 String.Format("END   Move page when page index is different from the last position", New Object() {}))
				End If
			End If

			' The source's first page changed, so the source is renamed, but only if it still
			' exists.
			If (Not FromDocInfo Is Nothing AndAlso nFromPageIndex = 0) Then
				InternalRenameXDoc(FromDocInfo, eBatchOperation.Move, eInfo.PageWasFirst)

				sTraceText = ("XDocument renamed (first page of source document changed): " _
							   + sFromDocFileName)
				InternalLog(LogLevels.Debug, "BatchView.OnMovePage", sTraceText)
			End If

			' A page placed at index 0 becomes the target's new first page, so the target is
			' renamed as well.
			If (nToPageIndex = 0) Then
				InternalRenameXDoc(ToDocInfo, eBatchOperation.Move, eInfo.PageGetsFirst)

				sTraceText = ("XDocument renamed (first page of target document changed): " _
							   + sToDocFileName)
				InternalLog(LogLevels.Debug, "BatchView.OnMovePage", sTraceText)
			End If

			If bValidate Then
				If (Not FromDocInfo Is Nothing) Then
					InternalLog(LogLevels.Debug, "BatchEditing.MovePage", _
											 String.Format("START internal validate document", New Object() {}))

					InternalValidateDocument(m_oProject, FromDocInfo.XDocument)

					InternalLog(LogLevels.Debug, "BatchEditing.MovePage", _
											 String.Format("END   Internal validate document", New Object() {}))
				End If
				' For a move inside one document, both names are equal, so that document is
				' validated only once, in the step above.
				If (sFromDocFileName <> sToDocFileName) Then
					InternalLog(LogLevels.Debug, "BatchEditing.MovePage", _
											 String.Format("START internal validate document when source and target documents are different", New Object() {}))

					InternalValidateDocument(m_oProject, ToDocInfo.XDocument)

					InternalLog(LogLevels.Debug, "BatchEditing.MovePage", _
											 String.Format("END   Internal validate document when source and target documents are different", New Object() {}))
				End If
			End If

			InternalLog(LogLevels.Debug, "BatchEditing.MovePage", _
									String.Format("Raise event after move page"))

			' The host event comes before the project-script event, the same order as the
			' before-events.
			RaiseEvent AfterMovePage(ToDocInfo, nToPageIndex, FromDocInfo, nFromPageIndex)

			InternalLog(LogLevels.Debug, "BatchEditing.MovePage", _
								 String.Format("Calling project script event RaiseEventAfterMovePage"))

			RaiseEventAfterMovePage(ToDocInfo, nToPageIndex, FromDocInfo, nFromPageIndex)

			' The source is saved only when it is a separate document that survived the move. The
			' target and the root folder are always saved.
			If (Not FromDocInfo Is Nothing AndAlso nFromGlobalDocIndex <> nToGlobalDocIndex) Then

				RaiseEvent SaveXDocument(FromDocInfo)
			End If
			RaiseEvent SaveXDocument(ToDocInfo)
			RaiseEvent SaveRootXFolder(m_oRootXFolder)

		Catch ex As Exception
			' The error is logged and rethrown unchanged. The Finally block restores the
			' permissions before the exception leaves.
			InternalLog(LogLevels.Info, "BatchEditing.MovePage", String.Format("Error: {0}", ex.Message))
			Throw
		Finally
			InternalLog(LogLevels.Debug, "BatchEditing.MovePage", String.Format("Set folder access permissions with value: {0}", _
							nOldFolderAccessPermission))
			'reset the XFolderAccess
			m_oRootXFolder.SetFolderAccessPermissions(nOldFolderAccessPermission)
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.MovePage", String.Format("END   Move Page", New Object() {}))
		Return True
	End Function
#End Region

#Region "Clipboard"
	''' <summary>
	''' copy batch structure object into the clipboard (needed for cut, drop next actions)
	''' </summary>
	''' <param name="eClipboardObjectType"> The type of the data in clipboard </param>
	''' <param name="oClipboardObject">Reference to the data in the clipboard </param>
	Public Sub CutIntoClipboard(ByVal eClipboardObjectType As ObjectType, ByVal oClipboardObject As Object)
		' Choosing Batch empties the clipboard. Any other type sets the Cut action and type, and a
		' Nothing object leaves the previously stored object in place.
		InternalCheckInitialization()
		If (eClipboardObjectType = ObjectType.Batch) Then
			ClipboardClear()
		Else
			m_eClipboardAction = eClipboardAction.Cut
			m_eClipboardObjectType = eClipboardObjectType

			If (Not (oClipboardObject) Is Nothing) Then
				m_oClipboardObject = oClipboardObject
			End If
		End If

	End Sub

	''' <summary>
	''' Clears the content of the clipboard for cut, copy, paste, drop, drag&amp;drop
	''' </summary>
	Public Sub ClipboardClear()
		' Resets all three clipboard fields. Unlike the other clipboard methods, it skips the
		' initialization check.
		m_eClipboardAction = eClipboardAction.None
		m_eClipboardObjectType = ObjectType.None
		m_oClipboardObject = Nothing
	End Sub

	''' <summary>
	''' Copy batch structure object into the clipboard (needed for cut, drop next actions)
	''' </summary>
	''' <param name="eClipboardObjectType"> The type of the data in clipboard </param>
	''' <param name="oClipboardObject">Reference to the data in the clipboard </param>
	Public Sub CopyIntoClipboard(ByVal eClipboardObjectType As ObjectType, ByVal oClipboardObject As Object)
		InternalCheckInitialization()
		' Batch and Folder cannot be copied and empty the clipboard instead. For other types, the
		' object is stored even when it is Nothing, but the action becomes Copy only for a real
		' object.
		If (eClipboardObjectType = ObjectType.Batch Or eClipboardObjectType = ObjectType.Folder) Then
			ClipboardClear()
		Else
			m_eClipboardObjectType = eClipboardObjectType

			m_oClipboardObject = oClipboardObject

			If Not (oClipboardObject Is Nothing) Then
				m_eClipboardAction = eClipboardAction.Copy
			End If
		End If

	End Sub
#End Region

#Region "Document Editing"

#Region "Class Change"
	''' <summary>
	''' newClassName is passed ByRef, so either before-event can replace it, and the replacement is
	''' what gets validated and applied. The function returns False, its default, when cancelled or
	''' when the name is invalid, and True after the change is saved.
	''' </summary>
	Public Function ChangeClass(ByVal nGlobalDocumentIndex As Integer, ByVal isClassSuggested As Boolean, ByVal isClassConfident As Boolean, ByRef newClassName As String, _
	 ByVal oldClassName As String) As Boolean

		InternalLog(LogLevels.Debug, "BatchEditing.ChangeClass", String.Format("START Change class", New Object() {}))
		InternalCheckInitialization()

		Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
		Dim bIsCancelled As Boolean
		Dim nOldFolderAccessPermission As UInteger

		oXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex)

		bIsCancelled = False

		InternalLog(LogLevels.Debug, "BatchEditing.ChangeClass", _
			String.Format("Raise event before class changed", New Object() {}))
		RaiseEvent BeforeClassChanged(oXDocInfo, newClassName, bIsCancelled)

		' Exit Function returns the default False, the same result as the Return False below.
		If (bIsCancelled) Then Exit Function

		InternalLog(LogLevels.Debug, "BatchEditing.ChangeClass", _
										String.Format("Calling project script event RaiseEventBeforeChangeClass", New Object() {}))

		RaiseEventBeforeChangeClass(oXDocInfo, newClassName, bIsCancelled)

		If (bIsCancelled) Then Return False

		' The name is validated after both events, so a name substituted by a handler must also be
		' non-empty and known to the project. UserError is raised only when m_bThrowScriptErrors
		' is set; otherwise the function fails silently.
		If ((Len(newClassName) = 0 Or (m_oProject.get_ClassByName(newClassName) Is Nothing))) Then

			If (Me.m_bThrowScriptErrors) Then
				RaiseEvent UserError("TODO - put text here")
			End If

			Exit Function
		End If

		' The permissions are widened on the document info here, whereas MovePage widens them on
		' the root folder.
		nOldFolderAccessPermission = oXDocInfo.GetFolderAccessPermissions

		InternalLog(LogLevels.Debug, "BatchEditing.ChangeClass", _
			String.Format("Set folder access permissions", New Object() {}))
		oXDocInfo.SetFolderAccessPermissions(&HFFFFFFFFUI)

		Try
			InternalLog(LogLevels.Info, "BatchEditing.ChangeClass", _
			 String.Format("Change class with the new classname: {0}", newClassName))
			' The suggested and confident flags are passed through unchanged to the class change.
			m_oScriptBatch.ChangeClassDocReview(oXDocInfo, newClassName, isClassSuggested, isClassConfident)

			InternalLog(LogLevels.Debug, "BatchEditing.ChangeClass", _
				String.Format("Calling event AfterClassChanged", New Object() {}))
			' oldClassName comes from the caller; it is not read from the document.
			RaiseEvent AfterClassChanged(oXDocInfo, oldClassName)

			RaiseEventAfterChangeClass(oXDocInfo, oldClassName)

			InternalLog(LogLevels.Debug, "BatchEditing.ChangeClass", _
				String.Format("Save the document", New Object() {}))
			RaiseEvent SaveXDocument(oXDocInfo)

			InternalLog(LogLevels.Debug, "BatchEditing.ChangeClass", _
										 String.Format("Save the root folder", New Object() {}))
			RaiseEvent SaveRootXFolder(m_oRootXFolder)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.ChangeClass", String.Format("Exception: {0}", ex.Message))
			Throw
		Finally
			InternalLog(LogLevels.Debug, "BatchEditing.ChangeClass", _
				String.Format("Set folder access permissions", New Object() {}))
			oXDocInfo.SetFolderAccessPermissions(nOldFolderAccessPermission)
		End Try
		InternalLog(LogLevels.Debug, "BatchEditing.ChangeClass", String.Format("END   Change class", New Object() {}))

		Return True
	End Function
#End Region

#Region "Document Class Confirmation"
	'calls project.ConfirmClass for the current document and saves the XDocument
	'	 event 'BeforeClassConfirmed' is raised before it, event "AfterClassConfirmed" is raised after it
	Public Function ConfirmClass(ByVal nGlobalDocumentIndex As Integer, ByVal suggestedClassname As String) As Boolean
		' Returns False when either before-event cancels and True once the document and root
		' folder saves have been requested. Unlike ChangeClass, the class name is not checked
		' against the project here.
		InternalLog(LogLevels.Debug, "BatchEditing.ConfirmClass", String.Format("START Confirm class of the specified document", New Object() {}))
		InternalCheckInitialization()

		Dim oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
		Dim bIsCancelled As Boolean
		Dim nOldFolderAccessPermission As UInteger

		oXDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex)

		bIsCancelled = False

		InternalLog(LogLevels.Debug, "BatchEditing.ConfirmClass", String.Format("Calling event Before class confirmed with classname: {0}", suggestedClassname))
		RaiseEvent BeforeClassConfirmed(oXDocInfo, suggestedClassname, bIsCancelled)

		' Exit Function returns the default False, so a host veto looks the same to the caller as
		' a script veto.
		If (bIsCancelled) Then Exit Function

		RaiseEventBeforeConfirmClass(oXDocInfo, suggestedClassname, bIsCancelled)

		If (bIsCancelled) Then Exit Function

		nOldFolderAccessPermission = oXDocInfo.GetFolderAccessPermissions
		InternalLog(LogLevels.Debug, "BatchEditing.ConfirmClass", String.Format("Set folder access permissions", New Object() {}))
		' The permissions are set to all bits only for the duration of the confirmation. The
		' Finally block below restores them on success and on error.
		oXDocInfo.SetFolderAccessPermissions(&HFFFFFFFFUI)

		Try
			InternalLog(LogLevels.Info, "BatchEditing.ConfirmClass", String.Format("START ConfirmClass with classname as: {0}", suggestedClassname))
			m_oScriptBatch.ConfirmClass(oXDocInfo, suggestedClassname)
			InternalLog(LogLevels.Info, "BatchEditing.ConfirmClass", String.Format("END   ConfirmClass with classname as: {0}", suggestedClassname))

			InternalLog(LogLevels.Debug, "BatchEditing.ConfirmClass", String.Format("Raising event AfterClassConfirmed", New Object() {}))
			' The host event comes before the project-script event, the same order as the
			' before-events.
			RaiseEvent AfterClassConfirmed(oXDocInfo)

			InternalLog(LogLevels.Debug, "BatchEditing.ConfirmClass", String.Format("Raising project script event RaiseEventAfterConfirmClass", New Object() {}))
			RaiseEventAfterConfirmClass(oXDocInfo)

			InternalLog(LogLevels.Debug, "BatchEditing.ConfirmClass", String.Format("Save the document", New Object() {}))
			RaiseEvent SaveXDocument(oXDocInfo)

			InternalLog(LogLevels.Debug, "BatchEditing.ConfirmClass", String.Format("Save the root folder", New Object() {}))
			RaiseEvent SaveRootXFolder(m_oRootXFolder)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.ConfirmClass", String.Format("Error: {0}", ex.Message))
			' The error is logged at Error level and rethrown, so the caller sees the original
			' exception after the permissions are restored.
			Throw
		Finally
			InternalLog(LogLevels.Debug, "BatchEditing.ConfirmClass", String.Format("Set folder access permissions", New Object() {}))
			oXDocInfo.SetFolderAccessPermissions(nOldFolderAccessPermission)
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.ConfirmClass", String.Format("END   Confirm class of the specified document", New Object() {}))
		Return True
	End Function
#End Region

#End Region

#End Region

End Class 'BatchEditing
