' Carries out the document-level batch edits (copy, delete and move) on the folder tree held in
' m_oRootXFolder, and passes the structural change itself to m_oScriptBatch. The operations share
' one sequence. Each checks initialization and resolves the document by its global index. It then
' raises a host event and the matching project script event, either of which can cancel, though
' the move can skip these. Next it clears the clipboard and raises folder access rights to every
' bit while the change runs. It ends with after-events, optional validation and a root folder save
' event. The saved rights mask goes back in a Finally block, so it is restored whether the edit
' succeeds or throws. The two public move methods share one private worker that differs only in
' whether the before and after move events are raised.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Logger

Partial Public Class BatchEditing
    Implements IDisposable

#Region "Member variables"
#End Region

#Region "Public events"

#End Region

#Region "Public methods"

    '''----------------------------------------------------------------------
    ''' <summary>
    '''     Copy document from a folder to parent folder or subfolder.
    ''' </summary>
    ''' <param name="nGlobalDocumentIndex">Original document index to be copied.</param>
    ''' <param name="nToGlobalFolderIndex">Global index of folder where
    '''     document will be copied. If set to -1, then upmost folder
    '''     will be used.</param>
    ''' <param name="nToIndexInFolder">Position where document should 
    '''     be copied.</param>
    ''' <param name="oCopyXDocInfo">New CscXDocInfo instance</param>
    ''' <param name="bValidate">True to validate the copied document.</param>
    '''----------------------------------------------------------------------
    Public Function CopyDocument(ByVal nGlobalDocumentIndex As Integer, _
                                 ByVal nToGlobalFolderIndex As Integer, _
                                 ByVal nToIndexInFolder As Integer, _
                                 ByRef oCopyXDocInfo As CscXDocInfo, _
                                 Optional ByVal bValidate As Boolean = False) As Boolean
        ' Returns False only when an event handler cancels. After the cancel checks, failures
        ' reach the caller as rethrown exceptions rather than a False result, and True means the
        ' copy exists and the root folder save event was raised.
        InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                    String.Format("START Copy document"))

        InternalCheckInitialization()

        Dim oFromDocInfo As CscXDocInfo
        Dim strClsResult As String
        Dim bCancel As Boolean
        Dim nOldRightsMask As UInt32

        ' The source is resolved once by global index, and this same info object is handed to
        ' every event as the document being copied.
        oFromDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex)
        ' strClsResult starts as the default classification result and is passed to both
        ' before-copy events along with the source document info.
        strClsResult = InternalGetDefaultClsResult()
        bCancel = False

        InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                    String.Format("Raising event before copy document"))
        ' Both cancel checks share bCancel. The host event runs first, and the project script
        ' event runs only when no host handler has set the flag, so either side can veto the copy
        ' before anything changes.
        RaiseEvent BeforeCopyDocument(oFromDocInfo, strClsResult, bCancel)
        If bCancel Then
            Return False
        End If

        InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                    String.Format("Raising project script event RaiseEventBeforeCopyDocument"))
        RaiseEventBeforeCopyDocument(oFromDocInfo, strClsResult, bCancel)
        If bCancel Then
            Return False
        End If

        ' Raised only after both vetoes pass, so a cancelled copy leaves the clipboard untouched.
        RaiseEvent ClearClipboard(eBatchOperation.Copy, ObjectType.Document)

        ' The current mask is saved before every right is granted, since UInt32.MaxValue sets all
        ' bits. The Finally block below restores this saved value even when the copy, the events
        ' or validation throw.
        nOldRightsMask = (m_oRootXFolder).GetFolderAccessPermissions
        InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                    "Set folder access permissions")
        m_oRootXFolder.SetFolderAccessPermissions(UInt32.MaxValue)

        Try
            Dim arrFileNames() As String
            Dim i As Integer
            Dim nFromFileIndex As Integer

            ' Builds one file name per page, taken from the source file each page points to
            ' through IndexOfSourceFile. Two pages drawn from the same source file yield that name
            ' twice.
            ReDim arrFileNames(oFromDocInfo.XDocument.CDoc.Pages.Count - 1)
            For i = 0 To oFromDocInfo.XDocument.CDoc.Pages.Count - 1 Step 1
                nFromFileIndex = oFromDocInfo.XDocument.CDoc.Pages.ItemByIndex(i).IndexOfSourceFile
                arrFileNames(i) = oFromDocInfo.XDocument.CDoc.SourceFiles.ItemByIndex(nFromFileIndex).FileName
            Next i

            ' Copy existing document what is in this section
            Dim oFolder As Galtarix.Cascade.XDoc.CscXFolder

            ' When the target is the document's own folder, the in-folder copy is used and oFolder
            ' is the source's parent. Otherwise -1 selects the root, any other value is looked up
            ' by global index, and the cross-folder copy is used.
            If oFromDocInfo.ParentFolder.GlobalIndex = nToGlobalFolderIndex Then
                oFolder = oFromDocInfo.ParentFolder
                InternalLog(LogLevels.Info, "BatchEditing.CopyDocument", _
                            String.Format("START Copy document"))
                m_oScriptBatch.CopyDocument(oFolder, oFromDocInfo.IndexInFolder, nToIndexInFolder)
                InternalLog(LogLevels.Info, "BatchEditing.CopyDocument", _
                            String.Format("END   Copy document"))
                ' The new document info is read back at nToIndexInFolder, so this index has to be
                ' the position the copy actually occupies once CopyDocument has run.
                oCopyXDocInfo = oFromDocInfo.ParentFolder.DocInfos.ItemByIndex(nToIndexInFolder)
            Else
                If nToGlobalFolderIndex = -1 Then
                    oFolder = m_oRootXFolder
                Else
                    oFolder = (m_oRootXFolder).GetFolderByGlobalIndex(nToGlobalFolderIndex)
                End If
                InternalLog(LogLevels.Info, "BatchEditing.CopyDocument", _
                            String.Format("START Copy document to"))
                m_oScriptBatch.CopyDocumentTo(oFromDocInfo.ParentFolder, oFromDocInfo.IndexInFolder, oFolder, nToIndexInFolder)
                InternalLog(LogLevels.Info, "BatchEditing.CopyDocument", _
                            String.Format("END   Copy document to"))
                oCopyXDocInfo = oFolder.DocInfos.ItemByIndex(nToIndexInFolder)
            End If

            Dim strFileName As String

            ' The copy's current file name is offered to CreatingNewXDocument, and the variable is
            ' then written back to the copy. A handler that replaces the name through the event
            ' argument therefore decides the copy's file name.
            strFileName = oCopyXDocInfo.XDocument.FileName
            InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                        String.Format("Creating new document with filename: {0}", strFileName))
            RaiseEvent CreatingNewXDocument(strFileName)
            oCopyXDocInfo.XDocument.FileName = strFileName

            ' Validation here checks only the copied document against m_oProject, whereas
            ' DeleteDocument and MoveDocument validate the whole batch.
            If bValidate Then
                InternalLog(LogLevels.Info, "BatchEditing.CopyDocument", _
                            String.Format("START Internal validate document"))
                InternalValidateDocument(m_oProject, oCopyXDocInfo.XDocument)
                InternalLog(LogLevels.Info, "BatchEditing.CopyDocument", _
                            String.Format("END   Internal validate document"))
            End If

            ' If an AfterCopyDocument handler throws, the copy is removed again from oFolder at
            ' nToIndexInFolder before rethrowing, so the batch does not keep a copy the host
            ' rejected. The outer Catch then logs the error and the Finally restores the rights.
            Try
                InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                            String.Format("Raise event after copy document"))
                RaiseEvent AfterCopyDocument(oCopyXDocInfo, oFromDocInfo)
            Catch
                InternalLog(LogLevels.Info, "BatchEditing.CopyDocument", _
                            String.Format("START Delete document"))
                m_oScriptBatch.DeleteDocument(oFolder, nToIndexInFolder)
                InternalLog(LogLevels.Info, "BatchEditing.CopyDocument", _
                            String.Format("END   Delete document"))
                Throw
            End Try

            InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                        String.Format("Calling project script event RaiseEventAfterCopyDocument"))
            ' The script after-event, the rename and the two save events run in this order, so the
            ' saved document already carries the name InternalRenameXDoc gives it. Only the host
            ' after-event above is wrapped in the removal handler.
            RaiseEventAfterCopyDocument(oCopyXDocInfo, oFromDocInfo)
            InternalRenameXDoc(oCopyXDocInfo, eBatchOperation.Copy, eInfo.Document)
            InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                        String.Format("Raise event save XDocument"))
            RaiseEvent SaveXDocument(oCopyXDocInfo)
            InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                        String.Format("Raise event save root folder"))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.CopyDocument", _
                        String.Format("Error: {0}", ex.Message))
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                        String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nOldRightsMask)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.CopyDocument", _
                    String.Format("END   Copy document"))

        Return True
    End Function

    '''----------------------------------------------------------------------
    ''' <summary>
    '''     Delete document from batch
    ''' </summary>
    ''' <param name="nGlobalDocumentIndex">Global index of document 
    '''     to be deleted.</param>
    ''' <param name="bValidate">True to validate the batch.</param>
    '''----------------------------------------------------------------------
    Public Function DeleteDocument(ByVal nGlobalDocumentIndex As Integer, _
                                   Optional ByVal bValidate As Boolean = False) As Boolean
        ' Returns False when the global index resolves to no document or when either before-delete
        ' event cancels. Otherwise it returns True after the root folder save event, and any
        ' failure during the deletion is logged and rethrown.
        InternalLog(LogLevels.Debug, "BatchEditing.DeleteDocument", _
                    String.Format("START Delete document"))

        InternalCheckInitialization()

        Dim oDocInfo As CscXDocInfo
        Dim bCancel As Boolean
        Dim nSourceIndex As Integer
        Dim oParentFolder As Galtarix.Cascade.XDoc.CscXFolder

        oDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex)
        bCancel = False

        ' An index that resolves to no document returns False before any event, clipboard clearing
        ' or rights change.
        If oDocInfo Is Nothing Then
            Return False
        End If

        ' The folder and position are captured before deletion and given to both after-delete
        ' events, so those events report where the document used to be.
        nSourceIndex = oDocInfo.IndexInFolder
        oParentFolder = oDocInfo.ParentFolder

        InternalLog(LogLevels.Debug, "BatchEditing.DeleteDocument", _
                    String.Format("Raise event before delete document"))
        ' Same veto pattern as the copy: the host event first, then the project script event, both
        ' sharing bCancel.
        RaiseEvent BeforeDeleteDocument(oDocInfo, bCancel)
        If bCancel Then
            Return False
        End If
        InternalLog(LogLevels.Debug, "BatchEditing.DeleteDocument", _
                    String.Format("Calling the project script event RaiseEventBeforeDeleteDocument"))
        RaiseEventBeforeDeleteDocument(oDocInfo, bCancel)
        If bCancel Then
            Return False
        End If

        RaiseEvent ClearClipboard(eBatchOperation.Delete, ObjectType.Document)

        Dim nOldRightsMask As UInt32

        nOldRightsMask = m_oRootXFolder.GetFolderAccessPermissions
        InternalLog(LogLevels.Debug, "BatchEditing.DeleteDocument", _
                    String.Format("Set folder access permissions"))
        m_oRootXFolder.SetFolderAccessPermissions(UInt32.MaxValue)
        Try
            Dim strFileName As String
            ' The file name is read before the document is removed, then passed to DeleteXDocument
            ' afterwards together with the operation and object kind.
            strFileName = oDocInfo.FileName
            InternalLog(LogLevels.Debug, "BatchEditing.DeleteDocument", _
                        String.Format("Raise event before remove XDocInfo"))
            ' BeforeRemoveXDocInfo runs inside the Try, after rights are raised. A handler that
            ' throws here stops the deletion, and the original permissions are still restored.
            RaiseEvent BeforeRemoveXDocInfo(oDocInfo)
            InternalLog(LogLevels.Info, "BatchEditing.DeleteDocument", _
                        String.Format("START Delete document"))
            m_oScriptBatch.DeleteDocument(oDocInfo.ParentFolder, oDocInfo.IndexInFolder)
            InternalLog(LogLevels.Info, "BatchEditing.DeleteDocument", _
                        String.Format("END   Delete document"))
            InternalLog(LogLevels.Debug, "BatchEditing.DeleteDocument", _
                        String.Format("Raise event delete XDocument for filename: {0}", strFileName))
            RaiseEvent DeleteXDocument(strFileName, eBatchOperation.Delete, eInfo.Document)
            ' Batch validation runs after the removal and before the after-delete events, so when
            ' bValidate is True the handlers see a validated batch.
            If bValidate Then
                InternalLog(LogLevels.Info, "BatchEditing.DeleteDocument", _
                            String.Format("START Validate batch"))
                m_oProject.ValidateBatch(m_oRootXFolder)
                InternalLog(LogLevels.Info, "BatchEditing.DeleteDocument", _
                            String.Format("END   Validate batch"))
            End If
            InternalLog(LogLevels.Debug, "BatchEditing.DeleteDocument", _
                        String.Format("Raise event after delete document"))
            RaiseEvent AfterDeleteDocument(oParentFolder, nSourceIndex)
            ' The after-delete notifications cannot cancel anything. The host event runs first,
            ' then the project script event, with the same folder and former index.
            RaiseEventAfterDeleteDocument(oParentFolder, nSourceIndex)
            InternalLog(LogLevels.Debug, "BatchEditing.DeleteDocument", _
                        String.Format("Save the root folder"))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.DeleteDocument", _
                        String.Format("Error: {0}", ex.Message))
            Throw
        Finally
            InternalLog(LogLevels.Info, "BatchEditing.DeleteDocument", _
                        String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nOldRightsMask)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.DeleteDocument", _
                    String.Format("END   Delete document"))
        Return True
    End Function

    Public Function MoveDocumentWithoutEvents(ByVal nGlobalDocIndex As Integer, _
                                              ByVal nToGlobalFolderIndex As Integer, _
                                              ByVal nToDocIndexInFolder As Integer, _
                                              Optional ByVal validate As Boolean = False) As Boolean
        ' Moves without raising the before or after move events or their script counterparts, so
        ' nothing can cancel the move and the cancel flag is discarded. Clipboard clearing,
        ' optional validation and the root folder save still happen.
        InternalLog(LogLevels.Debug, "BatchEditing.MoveDocumentWithoutEvents", _
                        String.Format("START Move document without script events"))

        ' Nothing for a Boolean is False. The variable only satisfies the ByRef parameter of the
        ' shared worker.
        Dim moveCanceled As Boolean = Nothing
        Return MoveDocument(nGlobalDocIndex, nToGlobalFolderIndex, nToDocIndexInFolder, False, moveCanceled, validate)
    End Function

    Public Function MoveDocument(ByVal nGlobalDocIndex As Integer, _
                                  ByVal nToGlobalFolderIndex As Integer, _
                                  ByVal nToDocIndexInFolder As Integer, _
                                  ByRef moveCanceled As Boolean, _
                                  Optional ByVal validate As Boolean = False) As Boolean
        ' moveCanceled lets the caller tell a vetoed move (True with a False result) from a move
        ' skipped because the position did not change (False with a False result).
        InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                        String.Format("START Move document with script events"))

        Return MoveDocument(nGlobalDocIndex, nToGlobalFolderIndex, nToDocIndexInFolder, True, moveCanceled, validate)
    End Function

#End Region

    ''' <summary>
    ''' The shared worker returns False for an unchanged position or a veto, and True after the move
    ''' and the root save event. Exceptions from the move itself are logged and rethrown, and the
    ''' rights mask is restored in every case.
    ''' </summary>
    Private Function MoveDocument(ByVal nGlobalDocIndex As Integer, _
                                    ByVal nToGlobalFolderIndex As Integer, _
                                    ByVal nToDocIndexInFolder As Integer, _
                                    ByVal executeScriptEvents As Boolean, _
                                    ByRef moveCanceled As Boolean, _
                                    Optional ByVal validate As Boolean = False) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                        String.Format("START Move document"))


        InternalCheckInitialization()

        Dim oDocInfo As CscXDocInfo
        Dim bCancel As Boolean
        Dim nOldRightsMask As UInt32
        Dim nSourceIndex As Integer
        Dim oSourceFolder, oTargetFolder As Galtarix.Cascade.XDoc.CscXFolder

        InternalLog(LogLevels.Debug, "BatchView.MoveDocument", _
                        String.Format("MoveDocument(nGlobalDocIndex={0}, nGlobalFolderIndex={1}, nToDocIndex={2})", _
                                        nGlobalDocIndex, nToGlobalFolderIndex, nToDocIndexInFolder))
        ' Reset first, so every False return other than a veto leaves the flag False.
        moveCanceled = False
        oDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocIndex)

        ' -1 stands for the root folder, as in CopyDocument.
        If nToGlobalFolderIndex = -1 Then
            oTargetFolder = m_oRootXFolder
        Else
            oTargetFolder = (m_oRootXFolder).GetFolderByGlobalIndex(nToGlobalFolderIndex)
        End If
        oSourceFolder = oDocInfo.ParentFolder
        nSourceIndex = oDocInfo.IndexInFolder

        ' A move to the same index in the same folder counts as no change and returns before any
        ' event, clipboard clearing or rights change. The comparison uses the requested index,
        ' before the same-folder adjustment further down.
        If nSourceIndex = nToDocIndexInFolder Then
            If oTargetFolder.GlobalIndex = oSourceFolder.GlobalIndex Then
                InternalLog(LogLevels.Debug, "BatchView.MoveDocument", _
                                String.Format("Document position not changed."))
                Return False
            End If
        End If

        If executeScriptEvents Then
            bCancel = False
            InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                        String.Format("Raise event before move document, SourceIndex: {0} , TargetIndex: {1}", _
                                        nSourceIndex, nToDocIndexInFolder))
            ' The host event receives the source before the target, while the script event below
            ' takes the target before the source. Both share bCancel, so either can veto and set
            ' moveCanceled.
            RaiseEvent BeforeMoveDocument(oDocInfo, oSourceFolder, nSourceIndex, oTargetFolder, _
                                          nToDocIndexInFolder, bCancel)
            If bCancel Then
                moveCanceled = True
                Return False
            End If
            InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                        String.Format("Call project script event RaiseEventBeforeMoveDocument"))
            RaiseEventBeforeMoveDocument(oDocInfo, oTargetFolder, nToDocIndexInFolder, _
                                         oSourceFolder, nSourceIndex, bCancel)
            If bCancel Then
                moveCanceled = True
                Return False
            End If
        End If

        ' Clipboard clearing runs whether or not events are executed, but only once the no-change
        ' check and any vetoes have passed.
        RaiseEvent ClearClipboard(eBatchOperation.Move, ObjectType.Document)

        nOldRightsMask = m_oRootXFolder.GetFolderAccessPermissions
        InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                    String.Format("Set folder access permissions"))
        m_oRootXFolder.SetFolderAccessPermissions(UInt32.MaxValue)

        Try
            ' Within one folder the requested index counts positions with the document still in
            ' place. When that index lies after the source, taking the document out shifts the
            ' later entries down by one, so source 1 with target 4 becomes 3. A move to a lower
            ' index, or any move across folders, uses the index unchanged.
            If oSourceFolder.GlobalIndex = oTargetFolder.GlobalIndex Then
                If nSourceIndex < nToDocIndexInFolder Then
                    nToDocIndexInFolder = nToDocIndexInFolder - 1
                End If
                InternalLog(LogLevels.Info, "BatchEditing.MoveDocument", _
                            String.Format("START Move document from SourceIndex: {0} to TragetIndex: {1}", nSourceIndex, nToDocIndexInFolder))
                m_oScriptBatch.MoveDocument(oSourceFolder, nSourceIndex, nToDocIndexInFolder)
                InternalLog(LogLevels.Info, "BatchEditing.MoveDocument", _
                            String.Format("END   Move document from SourceIndex: {0} to TragetIndex: {1}", nSourceIndex, nToDocIndexInFolder))
            Else
                InternalLog(LogLevels.Info, "BatchEditing.MoveDocument", _
                            String.Format("START Move document from SourceIndex: {0} to TragetIndex: {1}", nSourceIndex, nToDocIndexInFolder))
                m_oScriptBatch.MoveDocumentTo(oSourceFolder, nSourceIndex, oTargetFolder, nToDocIndexInFolder)
                InternalLog(LogLevels.Info, "BatchEditing.MoveDocument", _
                       String.Format("END   Move document from SourceIndex: {0} to TragetIndex: {1}", nSourceIndex, nToDocIndexInFolder))
            End If

            ' Batch validation runs before the after-move events, so the handlers see the
            ' validated batch.
            If validate Then
                InternalLog(LogLevels.Info, "BatchEditing.MoveDocument", _
                            String.Format("START Validate batch"))
                m_oProject.ValidateBatch(m_oRootXFolder)
                InternalLog(LogLevels.Info, "BatchEditing.MoveDocument", _
                            String.Format("END   Validate batch"))
            End If

            If executeScriptEvents Then
                InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                            String.Format("Raise event after move document, SourceIndex: {0}, TargetIndex: {1}", _
                                            nSourceIndex, nToDocIndexInFolder))
                ' The after-events get the adjusted target index, while the before-events got the
                ' requested one. For source 1 and target 4 in one folder, they see 4 before the
                ' move and 3 after it.
                RaiseEvent AfterMoveDocument(oDocInfo, oTargetFolder, nToDocIndexInFolder, oSourceFolder, nSourceIndex)
                InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                            String.Format("Calling project script event RaiseEventAfterMoveDocument"))
                RaiseEventAfterMoveDocument(oDocInfo, oTargetFolder, nToDocIndexInFolder, oSourceFolder, nSourceIndex)
            End If
            InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                       String.Format("Raise event Save root folder "))

            ' The root folder save event is raised even when script events are skipped.
            RaiseEvent SaveRootXFolder(m_oRootXFolder)
            InternalLog(LogLevels.Debug, "End of BatchView.MoveDocument", _
                        String.Format("MoveDocument(nGlobalDocIndex={0}, nToGlobalFolderIndex={1}, nToDocIndex={2})", _
                                        nGlobalDocIndex, nToGlobalFolderIndex, nToDocIndexInFolder))
        Catch ex As Exception
            InternalLog(LogLevels.Error, "BatchEditing.MoveDocument", _
                        String.Format("Error: {0}", ex.Message))
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                        String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nOldRightsMask)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.MoveDocument", _
                    String.Format("END   Move document"))
        Return True
    End Function

End Class 'BatchEditing
