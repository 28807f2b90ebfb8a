Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade
Imports Galtarix.Mailroom.Logger
Imports Galtarix


Partial Public Class BatchEditing
    Implements IDisposable

#Region "Members"

    ' clipboard operations on pages and documents


#End Region

#Region "Public batch editing methods"

    Public Function SplitDocument(ByVal nGlobalDocIndex As Integer, ByVal nSplitBeforePage As Integer, Optional ByVal bValidate As Boolean = False, Optional ByVal bSave As Boolean = True) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("START Split document"))
        ' This runs before any field is used, in every public method.
        InternalCheckInitialization()

        ' check if xdoc is not read-only
        Dim oSplittedDocInfo = m_oRootXFolder.GetDocInfoByGlobalIndex(nGlobalDocIndex)
        ' A read-only page structure is reported to the user and refused before any event is
        ' raised.
        If oSplittedDocInfo.IsPageStructureReadOnly = True Then
            RaiseEvent UserError(My.Resources.clsBatchEditing_lng.Error_ReadOnlyDocumentOperationNotAllowed)
            Return False
        End If

        'cancel event
        If nSplitBeforePage >= oSplittedDocInfo.PageCount Then
            Return False
        End If

        Dim bCancel = False

        ' get default classification from project script
        Dim sDefaultClassification = InternalGetDefaultClsResult()

        ' raise before split document event
        InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Raise event before split document"))
        ' Both cancel hooks share bCancel, and the script hook runs only if no listener canceled.
        RaiseEvent BeforeSplitDocument(oSplittedDocInfo, nSplitBeforePage, sDefaultClassification, bCancel)
        If (bCancel = True) Then
            Return False
        End If

        ' raise before split document event to the project script
        InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Calling project script event RaiseEventBeforeSplitDocument"))
        RaiseEventBeforeSplitDocument(oSplittedDocInfo, nSplitBeforePage, sDefaultClassification, bCancel)
        If (bCancel = True) Then
            Return False
        End If

        ' remove clipboard contents
        RaiseEvent ClearClipboard(eBatchOperation.Split, ObjectType.Document)

        ' get folder access permissions, set them to maximum (allow move, delete, modify, create children)
        Dim nFolderAccessPermissions As UInt32 = m_oRootXFolder.GetFolderAccessPermissions()
        InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Set folder access permissions"))
        ' Every bit is set so the split is not blocked by the batch's own folder rights. From here
        ' on, the Finally block restores the saved value on every path, including a rethrown
        ' error. Cancel checks must stay above this line, or an early Return would skip the
        ' restore.
        m_oRootXFolder.SetFolderAccessPermissions(&HFFFFFFFFUI)

        ' split the document
        Try
            InternalLog(LogLevels.Info, "BatchEditing.SplitDocument", String.Format("START Split document after page"))
            ' The caller gives the first page of the new document, while the batch call takes the
            ' last page kept in the old one. For example, nSplitBeforePage = 3 splits after page
            ' 2.
            m_oScriptBatch.SplitDocumentAfterPage(oSplittedDocInfo, nSplitBeforePage - 1)
            InternalLog(LogLevels.Info, "BatchEditing.SplitDocument", String.Format("END   Split document after page"))

            ' get created document
            Dim oCreatedDocInfo = oSplittedDocInfo.ParentFolder.DocInfos(oSplittedDocInfo.IndexInFolder + 1)

            ' classify the created document if a default classification is given
            If (Len(sDefaultClassification) > 0) Then
                InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Calling InternalClassifyDocument"))
                InternalClassifyDocument(sDefaultClassification, oCreatedDocInfo, "SplittingDocument", bValidate)
                ' mark document as valid
                InternalLog(LogLevels.Info, "BatchEditing.SplitDocument", String.Format("START Mark document as valid with filename: {0}", oCreatedDocInfo.FileName))
                oCreatedDocInfo.MarkDocumentAsInvalid(String.Empty)
                InternalLog(LogLevels.Info, "BatchEditing.SplitDocument", String.Format("END   Mark document as valid with filename: {0}", oCreatedDocInfo.FileName))
            End If

            ' validate xf
            If (bValidate = True) Then
                InternalLog(LogLevels.Info, "BatchEditing.SplitDocument", String.Format("START Internal validate document with filename: {0}", oSplittedDocInfo.FileName))
                InternalValidateDocument(m_oProject, oSplittedDocInfo.XDocument)
                InternalLog(LogLevels.Info, "BatchEditing.SplitDocument", String.Format("END    Internal validate document with filename: {0}", oSplittedDocInfo.FileName))
                InternalLog(LogLevels.Info, "BatchEditing.SplitDocument", String.Format("START Internal validate document with filename: {0}", oCreatedDocInfo.FileName))
                InternalValidateDocument(m_oProject, oCreatedDocInfo.XDocument)
                InternalLog(LogLevels.Info, "BatchEditing.SplitDocument", String.Format("END   Internal validate document with filename: {0}", oCreatedDocInfo.FileName))
            End If

            ' split document event
            InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Raise event after split document"))
            RaiseEvent AfterSplitDocument(oSplittedDocInfo, oCreatedDocInfo)

            ' raise after split document event to the project script - old to node create, new to node with 2 children
            InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Calling project script event RaiseEventAfterSplitDocument"))
            RaiseEventAfterSplitDocument(oSplittedDocInfo, oCreatedDocInfo)

            ' save Xdocument
            If (bSave = True) Then
                InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Save Xdocument: {0}", oCreatedDocInfo.FileName))
                RaiseEvent SaveXDocument(oCreatedDocInfo)
                InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Save Xdocument: {0}", oSplittedDocInfo.FileName))
                RaiseEvent SaveXDocument(oSplittedDocInfo)

                ' save Xroot for index.xml file only (if necessary)
                InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Save the root folder"))
                RaiseEvent SaveRootXFolder(m_oRootXFolder)
            End If
        Catch oError As Exception
            InternalLog(LogLevels.Info, "BatchEditing.SplitDocument", String.Format("Error: {0}", oError.Message))
            ' Throw rethrows the same exception unchanged. The Finally block still restores the
            ' folder permissions.
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nFolderAccessPermissions)
            InternalLog(LogLevels.Debug, "BatchEditing.SplitDocument", String.Format("END   Split document"))
        End Try

        ' True is returned only when no step threw. Failures surface as exceptions, not as False.
        Return True
    End Function

    Public Function DeleteFolder(ByVal nGlobalFolderIndex As Integer, Optional ByVal bValidate As Boolean = False) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.DeleteFolder", String.Format("START Delete folder"))
        InternalCheckInitialization()

        ' get folder and its parent and position in parent
        Dim oFolder = m_oRootXFolder.GetFolderByGlobalIndex(nGlobalFolderIndex)
        ' An unknown index returns False before any event or permission change.
        If oFolder Is Nothing Then
            Return False
        End If
        Dim oParent = oFolder.ParentFolder
        ' The position is read before the delete, because afterwards the folder is no longer in
        ' the parent. The after-events get the parent and this former index.
        Dim nFolderIndex As Integer = oFolder.IndexInFolder

        Dim bCancel = False

        ' send event before delete folder
        InternalLog(LogLevels.Debug, "BatchEditing.DeleteFolder", String.Format("Raise event before delete folder"))
        RaiseEvent BeforeDeleteFolder(oFolder, bCancel)
        If (bCancel = True) Then
            Return False
        End If

        ' send event before delete folder to the project script
        InternalLog(LogLevels.Debug, "BatchEditing.DeleteFolder", String.Format("Calling project script event RaiseEventBeforeDeleteFolder"))
        RaiseEventBeforeDeleteFolder(oFolder, bCancel)
        If (bCancel = True) Then
            Return False
        End If

        ' remove clipboard contents
        RaiseEvent ClearClipboard(eBatchOperation.Delete, ObjectType.Folder)

        ' get folder access permissions, set them to maximum (allow move, delete, modify, create children)
        Dim nFolderAccessPermissions As UInt32 = m_oRootXFolder.GetFolderAccessPermissions()
        InternalLog(LogLevels.Debug, "BatchEditing.DeleteFolder", String.Format("Set folder access permissions"))
        m_oRootXFolder.SetFolderAccessPermissions(&HFFFFFFFFUI)

        Try
            'delete the folder and validate XF
            InternalLog(LogLevels.Info, "BatchEditing.DeleteFolder", String.Format("START Delete folder"))
            m_oScriptBatch.DeleteFolder(oParent, oFolder.IndexInFolder)
            InternalLog(LogLevels.Info, "BatchEditing.DeleteFolder", String.Format("END   Delete folder"))

            If (bValidate = True) Then
                InternalLog(LogLevels.Info, "BatchEditing.DeleteFolder", String.Format("START Validate batch"))
                ' The whole batch is validated from the root, not just the parent folder.
                m_oProject.ValidateBatch(m_oRootXFolder)
                InternalLog(LogLevels.Info, "BatchEditing.DeleteFolder", String.Format("END   Validate batch"))
            End If

            ' raise after delete folder event
            InternalLog(LogLevels.Debug, "BatchEditing.DeleteFolder", String.Format("Raising event after delete folder"))
            RaiseEvent AfterDeleteFolder(oParent, nFolderIndex)

            ' raise after delete folder event to the project script
            InternalLog(LogLevels.Debug, "BatchEditing.DeleteFolder", String.Format("Calling project script event RaiseEventAfterDeleteFolder"))
            RaiseEventAfterDeleteFolder(oParent, nFolderIndex)

            ' save Xroot for index.xml file only (if necessary) 
            InternalLog(LogLevels.Debug, "BatchEditing.DeleteFolder", String.Format("Save root folder"))
            ' Unlike SplitDocument, this saves the root folder every time, with no option to skip
            ' it.
            RaiseEvent SaveRootXFolder(m_oRootXFolder)
        Catch oError As Exception
            InternalLog(LogLevels.error, "BatchEditing.DeleteFolder", String.Format("Error: {0}", oError.Message))
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.DeleteFolder", String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nFolderAccessPermissions)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.DeleteFolder", String.Format("END   Delete folder"))
        Return True
    End Function

    ''' <summary>
    ''' Cancel hooks, clipboard clearing and the permission raise and restore follow the same order
    ''' as in DeleteFolder.
    ''' </summary>
    Public Function MergeFolder(ByVal oFirstXFolder As CscXFolder, ByVal oSecondXFolder As CscXFolder, Optional ByVal bValidate As Boolean = False) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.MergeFolder", String.Format("START Merge folder"))
        InternalCheckInitialization()

        ' get the number of documents in the first folder
        Dim nFirstFolderIndex = oFirstXFolder.DocInfos.Count
        Dim bCancel = False

        ' send event before merge folder
        InternalLog(LogLevels.Debug, "BatchEditing.MergeFolder", String.Format("Raise event before merge folder"))
        RaiseEvent BeforeMergeFolder(oFirstXFolder, oSecondXFolder, bCancel)
        If (bCancel = True) Then
            Return False
        End If

        ' send event before merge folder to the project script
        InternalLog(LogLevels.Debug, "BatchEditing.MergeFolder", String.Format("Calling project script event RaiseEventBeforeMergeFolder"))
        RaiseEventBeforeMergeFolder(oFirstXFolder, oSecondXFolder, bCancel)
        If (bCancel = True) Then
            Return False
        End If

        ' remove clipboard contents
        RaiseEvent ClearClipboard(eBatchOperation.Merge, ObjectType.Folder)

        ' get folder access permissions, set them to maximum (allow move, delete, modify, create children)
        Dim nFolderAccessPermissions As UInt32 = m_oRootXFolder.GetFolderAccessPermissions()
        InternalLog(LogLevels.Debug, "BatchEditing.MergeFolder", String.Format("Set folder access permissions"))
        m_oRootXFolder.SetFolderAccessPermissions(&HFFFFFFFFUI)

        Try
            ' merge the folders
            InternalLog(LogLevels.Info, "BatchEditing.MergeFolder", String.Format("START Merge folders"))
            m_oScriptBatch.MergeFolders(oFirstXFolder, oSecondXFolder)
            InternalLog(LogLevels.Info, "BatchEditing.MergeFolder", String.Format("END   Merge folders"))

            If (bValidate = True) Then
                InternalLog(LogLevels.Info, "BatchEditing.MergeFolder", String.Format("START Validate batch"))
                m_oProject.ValidateBatch(m_oRootXFolder)
                InternalLog(LogLevels.Info, "BatchEditing.MergeFolder", String.Format("END   Validate batch"))
            End If

            ' raise after merge folder
            InternalLog(LogLevels.Debug, "BatchEditing.MergeFolder", String.Format("Raise event after merge folder"))
            RaiseEvent AfterMergeFolder(oFirstXFolder, nFirstFolderIndex)

            ' raise after merge folder to the project script
            InternalLog(LogLevels.Debug, "BatchEditing.MergeFolder", String.Format("Calling project script event RaiseEventAfterMergeFolder"))
            RaiseEventAfterMergeFolder(oFirstXFolder, nFirstFolderIndex)

            ' save Xroot for index.xml file only (if necessary)
            InternalLog(LogLevels.Debug, "BatchEditing.MergeFolder", String.Format("Save Xroot folder"))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)
        Catch oError As Exception
            InternalLog(LogLevels.error, "BatchEditing.MergeFolder", String.Format("Error: {0}", oError.Message))
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.MergeFolder", String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nFolderAccessPermissions)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.MergeFolder", String.Format("END   Merge folder"))
        Return True
    End Function

    Public Function MoveFolder(ByVal nMovedGlobalFolderIndex As Integer, ByVal nToGlobalFolderIndex As Integer, ByVal nToFolderIndexInFolder As Integer, ByRef bMoveCanceled As Boolean, Optional ByVal bValidate As Boolean = False) As Boolean
        InternalLog(LogLevels.Debug, "BatchEditing.MoveFolder", String.Format("START Move folder"))
        InternalCheckInitialization()

        InternalLog(LogLevels.Debug, "BatchView.MoveFolder", String.Format("Called: MoveFolder(nMovedGlobalFolderIndex={0}, nToGlobalFolderIndex={1}, nToFolderIndexInFolder={2})", nMovedGlobalFolderIndex, nToGlobalFolderIndex, nToFolderIndexInFolder))

        ' The flag is reset so a False return with bMoveCanceled = False means a no-op move. True
        ' is set only when a listener or the script cancels.
        bMoveCanceled = False

        ' get moved folder, its parent and its position in the parent
        Dim oMovedFolder = m_oRootXFolder.GetFolderByGlobalIndex(nMovedGlobalFolderIndex)
        Dim oToFolder As CscXFolder
        ' A target index of -1 means the root folder itself.
        If (nToGlobalFolderIndex = -1) Then
            oToFolder = m_oRootXFolder
        Else
            oToFolder = m_oRootXFolder.GetFolderByGlobalIndex(nToGlobalFolderIndex)
        End If
        Dim oFromFolder = oMovedFolder.ParentFolder
        Dim nFromFolderIndex As Integer = oMovedFolder.IndexInFolder

        'do not allow moving to same position
        If oFromFolder.GlobalIndex = oToFolder.GlobalIndex Then
            'if the folder is supposed to put to the end of the folder
            If nToFolderIndexInFolder = oToFolder.Folders.Count And oToFolder.Folders.Count = 1 Then
                InternalLog(LogLevels.Debug, "BatchView.MoveFolder", "No change of folder position, move canceled.")
                ' notice user, because the action was called from cut/paste, so it is not so obvious
                If (m_eClipboardAction = eClipboardAction.Cut) Then
                    RaiseEvent UserInformation(My.Resources.clsBatchEditing_lng.Info_FolderMoveToSamePosition)

                    ' remove clipboard contents
                    RaiseEvent ClearClipboard(eBatchOperation.Move, ObjectType.Folder)
                End If
                Return False
            End If


            'If the hidden folder is passed then the internal is +1 the given - but index in folder - is always on the same level - so it does not handles well the move inside the same level
            If (nToFolderIndexInFolder > nFromFolderIndex) Then
                nToFolderIndexInFolder -= 1
            End If

            ' After the shift, equal indices mean the folder would land where it already is. For
            ' example, 2 to 3 becomes 2 to 2.
            If nFromFolderIndex = nToFolderIndexInFolder Then
                InternalLog(LogLevels.Debug, "BatchView.MoveFolder", "No change of folder position, move canceled.")
                ' notice user, because the action was called from cut/paste, so it is not so obvious
                If (m_eClipboardAction = eClipboardAction.Cut) Then
                    RaiseEvent UserInformation(My.Resources.clsBatchEditing_lng.Info_FolderMoveToSamePosition)

                    ' remove clipboard contents
                    RaiseEvent ClearClipboard(eBatchOperation.Move, ObjectType.Folder)
                End If
                Return False
            End If

        End If



        Dim bCancel = False

        ' send event before move folder
        InternalLog(LogLevels.Debug, "BatchEditing.MoveFolder", String.Format("Raise event before move folder"))
        ' The before-events receive the adjusted target index, not the one the caller passed.
        RaiseEvent BeforeMoveFolder(oMovedFolder, oToFolder, nToFolderIndexInFolder, oFromFolder, nFromFolderIndex, bCancel)
        If (bCancel = True) Then
            bMoveCanceled = True
            Return False
        End If

        ' send event before move folder to the project script
        InternalLog(LogLevels.Debug, "BatchEditing.MoveFolder", String.Format("Calling project script event RaiseEventBeforeMoveFolder"))
        RaiseEventBeforeMoveFolder(oMovedFolder, oToFolder, nToFolderIndexInFolder, oFromFolder, nFromFolderIndex, bCancel)
        If (bCancel = True) Then
            bMoveCanceled = True
            Return False
        End If
        ' remove clipboard contents
        RaiseEvent ClearClipboard(eBatchOperation.Move, ObjectType.Folder)

        ' get folder access permissions, set them to maximum (allow move, delete, modify, create children)
        Dim nFolderAccessPermissions As UInt32 = m_oRootXFolder.GetFolderAccessPermissions()
        InternalLog(LogLevels.Debug, "BatchEditing.MoveFolder", String.Format("Set folder access permissions"))
        m_oRootXFolder.SetFolderAccessPermissions(&HFFFFFFFFUI)

        Try
            'perform actual move 
            If oFromFolder.GlobalIndex = oToFolder.GlobalIndex Then
                InternalLog(LogLevels.Info, "BatchEditing.MoveFolder", String.Format("START internal move folder"))
                ' At this point IndexInFolder still equals nFromFolderIndex, because nothing has
                ' moved yet.
                m_oScriptBatch.MoveFolder(oFromFolder, oMovedFolder.IndexInFolder, nToFolderIndexInFolder)
                InternalLog(LogLevels.Info, "BatchView.MoveFolder", "OnMoveFolder: " & "Move Folder on level " & oMovedFolder.Level & "from " & nFromFolderIndex & " to " & nToFolderIndexInFolder)
                InternalLog(LogLevels.Info, "BatchEditing.MoveFolder", String.Format("END   internal move folder"))
            Else
                InternalLog(LogLevels.Info, "BatchEditing.MoveFolder", String.Format("START MoveFolderTo"))
                m_oScriptBatch.MoveFolderTo(oFromFolder, oMovedFolder.IndexInFolder, oToFolder, nToFolderIndexInFolder)
                InternalLog(LogLevels.Info, "BatchView.MoveFolder", "MoveFolder: " & "Move Folder from " & nFromFolderIndex & " to " & nToFolderIndexInFolder)
                InternalLog(LogLevels.Info, "BatchEditing.MoveFolder", String.Format("END   MoveFolderTo"))
            End If

            If (bValidate = True) Then
                InternalLog(LogLevels.Info, "BatchEditing.MoveFolder", String.Format("START Validate batch"))
                m_oProject.ValidateBatch(m_oRootXFolder)
                InternalLog(LogLevels.Info, "BatchEditing.MoveFolder", String.Format("END   Validate batch"))
            End If

            ' raise after move folder event
            InternalLog(LogLevels.Debug, "BatchEditing.MoveFolder", String.Format("Raise event after move folder"))
            ' The new parent and index are read from the moved folder after the move, while the
            ' old parent and index were saved before it.
            RaiseEvent AfterMoveFolder(oMovedFolder, oMovedFolder.ParentFolder, oMovedFolder.IndexInFolder, oFromFolder, nFromFolderIndex)

            ' raise after move folder event to the project script
            InternalLog(LogLevels.Debug, "BatchEditing.MoveFolder", String.Format("Calling project script event RaiseEventAfterMoveFolder"))
            RaiseEventAfterMoveFolder(oMovedFolder, oMovedFolder.ParentFolder, oMovedFolder.IndexInFolder, oFromFolder, nFromFolderIndex)

            ' save Xroot for index.xml file only (if necessary)
            InternalLog(LogLevels.Debug, "BatchEditing.MoveFolder", String.Format("Save Xroot folder"))
            RaiseEvent SaveRootXFolder(m_oRootXFolder)
        Catch oError As Exception
            InternalLog(LogLevels.error, "BatchEditing.MoveFolder", String.Format("Error: {0}", oError.Message))
            Throw
        Finally
            InternalLog(LogLevels.Debug, "BatchEditing.MoveFolder", String.Format("Set folder access permissions"))
            m_oRootXFolder.SetFolderAccessPermissions(nFolderAccessPermissions)
        End Try

        InternalLog(LogLevels.Debug, "BatchEditing.MoveFolder", String.Format("END   Move folder"))
        Return True
    End Function

#End Region

End Class
