' Forwards batch-editing notifications about documents, folders and classes to the project's
' script layer held in m_oProject, with one private wrapper per event. Each wrapper checks
' m_bScriptEventsEnabled before it calls the script, then calls the matching m_oProject.RaiseEvent
' method inside a Try, with START and END debug lines around it. The Before wrappers carry a ByRef
' bCancel, and some also a ByRef class name, which the script can change so the caller can veto or
' adjust the edit. Most of them reset bCancel to False first and force it to True when the script
' throws. A script exception is logged at Error level and rethrown only when m_bThrowScriptErrors
' is set; otherwise the method returns normally with the flags as they stand.
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.PDFDocument
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.Logger

Partial Public Class BatchEditing
	Implements IDisposable

#Region "Events"

#Region "Script"

#Region "XDoc"

	''' <summary>
	''' Lets the script see the new document and the total page count before the document is
	''' created. classname is ByRef so the script can replace the class the document will get, and
	''' bCancel is ByRef so the script can stop the creation.
	''' </summary>
	Private Sub RaiseEventBeforeCreateDocument(ByVal pNewXDocInfo As CscXDocInfo, ByVal totalPageCount As Integer, ByRef classname As String, ByRef bCancel As Boolean)
		' With script events off, the method returns before touching bCancel or classname, so the
		' caller's own values pass through unchanged. A caller that passes bCancel as True gets
		' True back.
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateDocument", String.Format("Returning from RaiseEventBeforeCreateDocument as there are no script events"))
			Exit Sub
		End If

		' Cleared only once scripts are known to run, so a stale True from the caller cannot veto
		' the creation. After this point only the script or the Catch below can set it again.
		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateDocument", String.Format("START Raise event before create document"))

		Try
			' The project routes the call to the script, which may write to classname and bCancel
			' through the ByRef arguments.
			m_oProject.RaiseEventBeforeCreateDocument(pNewXDocInfo, totalPageCount, classname, bCancel)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeCreateDocument", String.Format("Error: {0}", ex.Message))
			' A failing script counts as a veto. Example: the script throws and
			' m_bThrowScriptErrors is False, so bCancel ends True, the END line is still logged
			' and the method returns normally.
			bCancel = True
			' When the exception is rethrown, the END log line below is skipped, so a START with
			' no matching END in the log marks a rethrown script error.
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateDocument", String.Format("END   Raise event before create document"))

	End Sub

	''' <summary>
	''' Asks the script whether a page may be moved from the source document at srcPageIndex into
	''' the new document at newPageIndex. The cancel and error handling match
	''' RaiseEventBeforeCreateDocument.
	''' </summary>
	Private Sub RaiseEventBeforeCreateDocumentMovingPage(ByVal pNewXDocInfo As CscXDocInfo, ByVal newPageIndex As Integer, ByVal pSrcXDocInfo As CscXDocInfo, ByVal srcPageIndex As Integer, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateDocumentMovingPage", String.Format("Returning from RaiseEventBeforeCreateDocumentMovingPage as there are no script events"))
			Exit Sub
		End If

		' Reset after the guard for the same reason as in RaiseEventBeforeCreateDocument, so a
		' disabled script layer never changes the caller's flag.
		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateDocumentMovingPage", String.Format("START Raise event before create document moving page"))

		Try
			m_oProject.RaiseEventBeforeCreateDocumentMovingPage(pNewXDocInfo, newPageIndex, pSrcXDocInfo, srcPageIndex, bCancel)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeCreateDocumentMovingPage", String.Format("Error: {0}", ex.Message))
			' A script failure sets the cancel flag for this single page move only.
			bCancel = True
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateDocumentMovingPage", String.Format("END   Raise event before create document moving page"))

	End Sub

	''' <summary>
	''' Notification only: nothing flows back to the caller, so a script error can only be logged
	''' or, with m_bThrowScriptErrors set, rethrown.
	''' </summary>
	Private Sub RaiseEventAfterCreateDocument(ByVal pNewXDocInfo As CscXDocInfo)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCreateDocument", String.Format("Returning from RaiseEventAfterCreateDocument as there are no script events"))
			Exit Sub
		End If

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCreateDocument", String.Format("START Raise event after create document"))

		Try
			m_oProject.RaiseEventAfterCreateDocument(pNewXDocInfo)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterCreateDocument", String.Format("Error: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCreateDocument", String.Format("END   Raise event after create document"))

	End Sub

	''' <summary>
	''' Tells the script which child index of pParentFolder was removed. By this point the folder
	''' itself is not passed, so the parent and the old index are the two values the script
	''' receives.
	''' </summary>
	Private Sub RaiseEventAfterDeleteFolder(ByVal pParentFolder As CscXFolder, ByVal deletedFolderIndex As Integer)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterDeleteFolder", String.Format("Returning from RaiseEventAfterDeleteFolder as there are no script events"))
			Exit Sub
		End If

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterDeleteFolder", String.Format("START Raise event after delete folder"))

		Try
			m_oProject.RaiseEventAfterDeleteFolder(pParentFolder, deletedFolderIndex)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterDeleteFolder", String.Format("Error: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterDeleteFolder", String.Format("END   Raise event after delete folder"))

	End Sub

	''' <summary>
	''' Veto point before pFolder is deleted. The script's decision reaches the caller only through
	''' the ByRef bCancel.
	''' </summary>
	Private Sub RaiseEventBeforeDeleteFolder(ByVal pFolder As CscXFolder, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeDeleteFolder", String.Format("Returning from RaiseEventBeforeDeleteFolder as there are no script events"))
			Exit Sub
		End If

		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeDeleteFolder", String.Format("START Raise event before delete folder"))

		Try
			m_oProject.RaiseEventBeforeDeleteFolder(pFolder, bCancel)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeDeleteFolder", String.Format("Error: {0}", ex.Message))
			' An exception from the script leaves bCancel True, as in the other folder Before
			' events.
			bCancel = True
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeDeleteFolder", String.Format("END   Raise event before delete folder"))

	End Sub

	''' <summary>
	''' Gives the script both folders before they are merged and lets it cancel through bCancel. It
	''' follows the same reset-then-force-on-error rule.
	''' </summary>
	Private Sub RaiseEventBeforeMergeFolder(ByVal pFirstFolder As CscXFolder, ByVal pSecondFolder As CscXFolder, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMergeFolder", String.Format("Returning from RaiseEventBeforeMergeFolder as there are no script events"))
			Exit Sub
		End If

		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMergeFolder", String.Format("START Raise event before merge folder"))

		Try
			m_oProject.RaiseEventBeforeMergeFolder(pFirstFolder, pSecondFolder, bCancel)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeMergeFolder", String.Format("Error: {0}", ex.Message))
			bCancel = True
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMergeFolder", String.Format("END   Raise event before merge folder"))

	End Sub

	''' <summary>
	''' Reports the folder that resulted from the merge together with mergedDocumentIndex. As an
	''' After event it has no cancel flag, so nothing in this method can reverse the merge.
	''' </summary>
	Private Sub RaiseEventAfterMergeFolder(ByVal pMergedFolder As CscXFolder, ByVal mergedDocumentIndex As Integer)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMergeFolder", String.Format("Returning from RaiseEventAfterMergeFolder as there are no script events"))
			Exit Sub
		End If

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMergeFolder", String.Format("START Raise event after merge folder"))

		Try
			m_oProject.RaiseEventAfterMergeFolder(pMergedFolder, mergedDocumentIndex)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterMergeFolder", String.Format("Error: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMergeFolder", String.Format("END   Raise event after merge folder"))

	End Sub

	''' <summary>
	''' Passes both sides of the move, the source parent and index and the target parent and index,
	''' forwarded in the same order the caller gives them.
	''' </summary>
	Private Sub RaiseEventBeforeMoveFolder(ByVal pFolder As CscXFolder, ByVal pTargetParentFolder As CscXFolder, ByVal targetFolderIndex As Integer, ByVal pSrcParentFolder As CscXFolder, ByVal srcFolderIndex As Integer, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMoveFolder", String.Format("Returning from RaiseEventBeforeMoveFolder as there are no script events"))
			Exit Sub
		End If

		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMoveFolder", String.Format("START Raise event before move folder"))

		Try
			m_oProject.RaiseEventBeforeMoveFolder(pFolder, pTargetParentFolder, targetFolderIndex, pSrcParentFolder, srcFolderIndex, bCancel)

		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeMoveFolder", String.Format("Error: {0}", ex.Message))
			' A script failure turns into a refusal of the move, whether or not the error is
			' rethrown.
			bCancel = True
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeMoveFolder", String.Format("END   Raise event before move folder"))

	End Sub

	''' <summary>
	''' Sends the same five values as RaiseEventBeforeMoveFolder once the move is done, but without
	''' a cancel flag.
	''' </summary>
	Private Sub RaiseEventAfterMoveFolder(ByVal pFolder As CscXFolder, ByVal pTargetParentFolder As CscXFolder, ByVal targetFolderIndex As Integer, ByVal pSrcParentFolder As CscXFolder, ByVal srcFolderIndex As Integer)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMoveFolder", String.Format("Returning from RaiseEventAfterMoveFolder as there are no script events"))
			Exit Sub
		End If

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMoveFolder", String.Format("START Raise event after move folder"))

		Try
			m_oProject.RaiseEventAfterMoveFolder(pFolder, pTargetParentFolder, targetFolderIndex, pSrcParentFolder, srcFolderIndex)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterMoveFolder", String.Format("Error: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterMoveFolder", String.Format("END   Raise event after move folder"))

	End Sub

	''' <summary>
	''' Reports the two folders produced by a split. It pairs with RaiseEventBeforeSplitFolder,
	''' which sees only the single source folder and documentIndex.
	''' </summary>
	Private Sub RaiseEventAfterSplitFolder(ByVal pFirstFolder As CscXFolder, ByVal pSecondFolder As CscXFolder)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterSplitFolder", String.Format("Returning from RaiseEventAfterSplitFolder as there are no script events"))
			Exit Sub
		End If

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterSplitFolder", String.Format("START Raise event after split folder"))

		Try
			m_oProject.RaiseEventAfterSplitFolder(pFirstFolder, pSecondFolder)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterSplitFolder", String.Format("Error: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterSplitFolder", String.Format("END   Raise event after split folder"))

	End Sub

	''' <summary>
	''' Veto point before pSrcFolder is split at documentIndex. bCancel follows the same
	''' reset-then-force-on-error rule as the other folder Before events.
	''' </summary>
	Private Sub RaiseEventBeforeSplitFolder(ByVal pSrcFolder As CscXFolder, ByVal documentIndex As Integer, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeSplitFolder", String.Format("Returning from RaiseEventBeforeSplitFolder as there are no script events"))
			Exit Sub
		End If

		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeSplitFolder", String.Format("START Raise event before split folder"))

		Try
			m_oProject.RaiseEventBeforeSplitFolder(pSrcFolder, documentIndex, bCancel)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeSplitFolder", String.Format("Error: {0}", ex.Message))
			bCancel = True
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeSplitFolder", String.Format("END   Raise event before split folder"))

	End Sub

	''' <summary>
	''' Hands the script the new folder and totalDocumentCount before the folder is created. A
	''' script error sets bCancel to True for the creation.
	''' </summary>
	Private Sub RaiseEventBeforeCreateFolder(ByVal pNewFolder As CscXFolder, ByVal totalDocumentCount As Integer, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateFolder", String.Format("Returning from RaiseEventBeforeCreateFolder as there are no script events"))
			Exit Sub
		End If

		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateFolder", String.Format("START Raise event before create folder"))

		Try
			m_oProject.RaiseEventBeforeCreateFolder(pNewFolder, totalDocumentCount, bCancel)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeCreateFolder", String.Format("Error: {0}", ex.Message))
			bCancel = True
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateFolder", String.Format("END   Raise event before create folder"))

	End Sub

	''' <summary>
	''' Notification after a folder has been created. Script errors are logged, and rethrown only
	''' when m_bThrowScriptErrors is set.
	''' </summary>
	Private Sub RaiseEventAfterCreateFolder(ByVal pNewFolder As CscXFolder)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCreateFolder", String.Format("Returning from RaiseEventAfterCreateFolder as there are no script events"))
			Exit Sub
		End If

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCreateFolder", String.Format("START Raise event after create folder"))

		Try
			m_oProject.RaiseEventAfterCreateFolder(pNewFolder)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterCreateFolder", String.Format("Error: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterCreateFolder", String.Format("END   Raise event after create folder"))

	End Sub

	''' <summary>
	''' Raised per document while a folder is being created, with the document, the target folder
	''' and index, and the source folder and index. A failing script sets bCancel to True for that
	''' one document.
	''' </summary>
	Private Sub RaiseEventBeforeCreateFolderMovingDocument(ByVal pXDocInfo As CscXDocInfo, ByVal pTargetFolder As CscXFolder, ByVal targetDocIndex As Integer, ByVal pSrcFolder As CscXFolder, ByVal srcDocIndex As Integer, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateFolderMovingDocument", String.Format("Returning from RaiseEventBeforeCreateFolderMovingDocument as there are no script events"))
			Exit Sub
		End If

		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateFolderMovingDocument", String.Format("START Raise event before create folder moving document"))

		Try
			m_oProject.RaiseEventBeforeCreateFolderMovingDocument(pXDocInfo, pTargetFolder, targetDocIndex, pSrcFolder, srcDocIndex, bCancel)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeCreateFolderMovingDocument", String.Format("Error: {0}", ex.Message))
			bCancel = True
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCreateFolderMovingDocument", String.Format("END   Raise event before create folder moving document"))

	End Sub

	''' <summary>
	''' suggestedClassname is ByVal, so the script can read the proposed class but cannot change it
	''' through this call. Its only way to act is bCancel.
	''' </summary>
	Private Sub RaiseEventBeforeConfirmClass(ByVal pXDocInfo As CscXDocInfo, ByVal suggestedClassname As String, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeConfirmClass", String.Format("Returning from RaiseEventBeforeConfirmClass as there are no script events"))
			Exit Sub
		End If

		' Reset like the other Before events, so the caller's incoming value never reaches the
		' script.
		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeConfirmClass", String.Format("START Raise event before confirm class"))

		Try
			m_oProject.RaiseEventBeforeConfirmClass(pXDocInfo, suggestedClassname, bCancel)
		Catch ex As Exception
			' Unlike the create, move, split, merge and delete events, an exception here does not
			' force bCancel to True. With m_bThrowScriptErrors off, the caller gets False back,
			' the same as from a script that allowed the confirmation.
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeConfirmClass", String.Format("Error: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeConfirmClass", String.Format("END   Raise event before confirm class"))

	End Sub

	Private Sub RaiseEventAfterConfirmClass(ByVal pXDocInfo As CscXDocInfo)
		' START is logged before the m_bScriptEventsEnabled check. With script events off, the log
		' shows START followed by the return message and no END, unlike the other wrappers, which
		' log nothing but the return message.
		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterConfirmClass", String.Format("START Raise event after confirm class"))

		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterConfirmClass", String.Format("Returning from RaiseEventAfterConfirmClass as there are no script events"))
			Exit Sub
		End If

		Try
			m_oProject.RaiseEventAfterConfirmClass(pXDocInfo)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterConfirmClass", String.Format("Error: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterConfirmClass", String.Format("END   Raise event after confirm class"))

	End Sub

	''' <summary>
	''' newClassname is ByRef, so the script can both read and replace the target class, as well as
	''' cancel.
	''' </summary>
	Private Sub RaiseEventBeforeChangeClass(ByVal pXDocInfo As CscXDocInfo, ByRef newClassname As String, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeChangeClass", String.Format("Returning from RaiseEventBeforeChangeClass as there are no script events"))
			Exit Sub
		End If

		' bCancel is not reset before the call, so whatever the caller passed in reaches the
		' script. It comes back unchanged unless the script writes it, and an exception also
		' leaves it as the script left it.
		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeChangeClass", String.Format("START Raise event before change class"))
		Try
			m_oProject.RaiseEventBeforeChangeClass(pXDocInfo, newClassname, bCancel)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeChangeClass", String.Format("Error Message: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeChangeClass", String.Format("END   Raise event before change class"))

	End Sub

	''' <summary>
	''' oldClassName is passed so the script can compare it with the class now on pXDocInfo. The
	''' call cannot change either value.
	''' </summary>
	Private Sub RaiseEventAfterChangeClass(ByVal pXDocInfo As CscXDocInfo, ByVal oldClassName As String)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterChangeClass", String.Format("Returning from RaiseEventAfterChangeClass as there are no script events"))
			Exit Sub
		End If

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterChangeClass", String.Format("START Raise event after change class"))
		Try
			m_oProject.RaiseEventAfterChangeClass(pXDocInfo, oldClassName)
		Catch ex As Exception
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventAfterChangeClass", String.Format("Error Message: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventAfterChangeClass", String.Format("END   Raise event after change class"))

	End Sub

	''' <summary>
	''' Before a document is copied, the script may replace the class the copy gets through
	''' classname, or cancel the copy through bCancel.
	''' </summary>
	Private Sub RaiseEventBeforeCopyDocument(ByVal pSrcXDocInfo As CscXDocInfo, ByRef classname As String, ByRef bCancel As Boolean)
		If Not m_bScriptEventsEnabled Then
			InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCopyDocument", String.Format("Returning from RaiseEventBeforeCopyDocument as there are no script events"))
			Exit Sub
		End If

		' Reset to False like most Before events, but the Catch below does not set it back to
		' True.
		bCancel = False

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCopyDocument", String.Format("START Raise event before copy document"))

		Try
			m_oProject.RaiseEventBeforeCopyDocument(pSrcXDocInfo, classname, bCancel)
		Catch ex As Exception
			' A swallowed script error therefore returns bCancel False, and classname keeps
			' whatever value it held when the exception was raised.
			InternalLog(LogLevels.Error, "BatchEditing.RaiseEventBeforeCopyDocument", String.Format("Error Message: {0}", ex.Message))
			If m_bThrowScriptErrors Then
				Throw ex
			End If
		End Try

		InternalLog(LogLevels.Debug, "BatchEditing.RaiseEventBeforeCopyDocument", String.Format("END   Raise event before copy document"))

	End Sub

#End Region

#End Region

#End Region

End Class
