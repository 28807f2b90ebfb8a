Imports System.IO
Imports Galtarix.Cascade.Image.PDFDocument
Imports Galtarix.Cascade.XDoc
Imports Galtarix.AC7.BatchDef
Imports Galtarix.AC7.BatchData.modXML
Imports Galtarix.Mailroom.Common
Imports System.Text
Imports Galtarix.AC7.BatchData
Imports Galtarix.Mailroom.Common.Global
Imports Galtarix.AC7.Mailroom.Common.Global


Partial Public Class MailroomBatch
    Inherits ACBatch


#Region "Class constants and member variables"

#Region "Private"
    ' The KC DB version (KC8 vs. KC9SP2 vs. KC10) which the current batch uses for DB accesses
    Private m_CurrentKCVersion As KCVersion
    ' The root folder of the batch
    ' The module hosting the object
    ' Flag, if the object runs within a module service 
    ' Store the encoding, which is currently active for CSS values of the file
    Private m_bUseUTF7EncodingForCSS As Boolean
    ' Flag to store if the Object was loaded by the Webhandler

    ''' <summary>
    ''' This is passed on to every child MailroomBatch created during routing.
    ''' </summary>
    Private m_oBatchManagerInfo As Galtarix.AC7.BatchData.BatchManagerInfo
#End Region
#End Region

    Public Event RequestApplicationInitializeBatch As RequestApplicationInitializeBatchEventHandler


#Region "Custom Properties"

#Region "PerformDocumentRouting"

    ''' <summary>
    ''' This splits the batch into one child batch per routing identifier found on documents and
    ''' level-1 folders. It returns an empty string when there is nothing to route or all children
    ''' closed cleanly. It returns a message when the KC version cannot route. Otherwise it returns
    ''' the collected close errors. It throws for folder routing combined with a batch class change
    ''' and for failures while moving data.
    ''' </summary>
    Public Function PerformDocumentRouting(ByVal BatchCloseMode As Galtarix.Cascade.Project.CscBatchCloseMode) As String

        Dim oDocRoutingIdentifiers As New List(Of String)
        Dim bBatchClassChangeInDocRouting, bBatchClassChangeOnFolderRouting, bFolderRoutingInfoAvailable As Boolean
        Dim lRootFolderOldAccessPermissions As UInteger
        Dim oChildKCBatch As KCBatch
        Dim sErrors As String = String.Empty
        Dim oCurrentBatch As KCBatch

        bBatchClassChangeInDocRouting = False
        bBatchClassChangeOnFolderRouting = False
        bFolderRoutingInfoAvailable = False

        'find all different routing idetifiers
        For iDocIdx As Integer = 0 To m_oXRootFolder.GetTotalDocumentCount - 1
            Dim oDoc As CscXDocInfo
            oDoc = m_oXRootFolder.GetDocInfoByGlobalIndex(iDocIdx)

            If oDoc.XValues.ItemExists("KTM_DOCUMENTROUTING") Then

                Dim oDocParent As Galtarix.Cascade.XDoc.CscXFolder = oDoc.ParentFolder
                ' Routing set on a level-1 folder overrides routing on the documents inside it.
                ' The document's key is deleted and the document is skipped, so the folder loop
                ' below supplies the identifier and the whole folder moves as one unit. Documents
                ' directly in the root folder keep their own identifier.
                If Not oDocParent.IsRootFolder Then
                    'find outermost subfolder, because routing is always set to the folder
                    Do While oDocParent.Level > 1
                        oDocParent = oDocParent.ParentFolder
                    Loop

                    If oDocParent.XValues.ItemExists("KTM_DOCUMENTROUTING") Then
                        'remove routing info from document in subfolder if routing is already set for folder.
                        'This avoids incorrect issue, if document already has routing info and subfolder routing is set
                        oDoc.XValues.Delete("KTM_DOCUMENTROUTING")
                        Continue For

                    End If
                End If
                Dim sRoutingIdentifier As String = oDoc.XValues.Item("KTM_DOCUMENTROUTING")
                If sRoutingIdentifier.Length > 0 Then

                    ' This keeps the identifiers unique, in order of first appearance. One child
                    ' batch is created per entry, in that order. Identifiers that are empty
                    ' strings are never added.
                    If Not oDocRoutingIdentifiers.Contains(sRoutingIdentifier) Then
                        oDocRoutingIdentifiers.Add(sRoutingIdentifier)
                        If m_oXRootFolder.XValues.ItemExists("KTM_DOCUMENTROUTING_NEWBATCHCLASS_" & sRoutingIdentifier) Then
                            bBatchClassChangeInDocRouting = True
                        End If
                    End If
                End If
            End If
        Next

        'search for main level folder with docrouting
        For iFolderIdx As Integer = 0 To m_oXRootFolder.Folders.Count - 1
            'only check main folders (i.e. subfolders of root folder)
            Dim oFolder As CscXFolder = m_oXRootFolder.Folders.ItemByIndex(iFolderIdx)

            If oFolder.XValues.ItemExists("KTM_DOCUMENTROUTING") Then
                bFolderRoutingInfoAvailable = True
                Dim sRoutingIdentifier As String = oFolder.XValues.Item("KTM_DOCUMENTROUTING")
                If sRoutingIdentifier.Length > 0 Then

                    If Not oDocRoutingIdentifiers.Contains(sRoutingIdentifier) Then
                        oDocRoutingIdentifiers.Add(sRoutingIdentifier)
                    End If
                    ' Unlike the document loop, this is checked for every folder, even when the
                    ' identifier is already listed. Any folder identifier with a new batch class
                    ' key makes the call throw further down.
                    If m_oXRootFolder.XValues.ItemExists("KTM_DOCUMENTROUTING_NEWBATCHCLASS_" & sRoutingIdentifier) Then
                        bBatchClassChangeInDocRouting = True
                        bBatchClassChangeOnFolderRouting = True
                    End If
                End If
            End If
        Next

        ' This returns before the version checks, so a batch with no routing passes silently on
        ' every KC version.
        If oDocRoutingIdentifiers.Count = 0 Then

            ' nothing to do
            Return String.Empty

        End If

        ' Unsupported setups are returned as a message and no child batch is created. Only the
        ' folder-routing batch class case below throws instead.
        If m_CurrentKCVersion = KCVersion.KC8_OrOlder Then
            Return My.Resources.clsMailroomBatch_lng.DocRoutingNotSupported
        End If

        If bBatchClassChangeInDocRouting AndAlso m_CurrentKCVersion <> KCVersion.KC9SP2_OrNewer Then
            Return My.Resources.clsMailroomBatch_lng.DocRoutingWithBatchClassChangeNotSupported
        End If

        If bFolderRoutingInfoAvailable AndAlso Not AscentInfo.KC9SP1OrGreater Then
            Return My.Resources.clsMailroomBatch_lng.FolderRoutingNotSupported
        End If

        ' a folder route where a branching is done changing the batch class is not supported
        If bBatchClassChangeOnFolderRouting Then
            Throw New Exception(My.Resources.clsMailroomBatch_lng.FolderRoutingWithBatchClassChangeNotSupported)
        End If

        ' This is raised once, with the parent root folder, before any child batch is created.
        RaiseEvent RequestApplicationInitializeBatch(m_oXRootFolder)

        oCurrentBatch = New KCBatch(Me.ACDBBatch, m_CurrentKCVersion)

        'by now we ensured that this batch has to be routed.

        'make sure that all documents are accessibble in order to create the child batches
        lRootFolderOldAccessPermissions = m_oXRootFolder.GetFolderAccessPermissions
        ' This grants every permission bit so that all documents can be reached while child
        ' batches are built. The Finally block restores the saved value even when an exception is
        ' thrown.
        m_oXRootFolder.SetFolderAccessPermissions(UInteger.MaxValue)

        ' This stays Nothing until a child exists, and is reset after each child is finished. That
        ' way the Catch only puts the batch of the failing iteration into error state.
        oChildKCBatch = Nothing


        Try

            For Each sRoutingIdentifier As String In oDocRoutingIdentifiers

                Dim sBatchName As String = String.Empty
                If m_oXRootFolder.XValues.ItemExists("KTM_DOCUMENTROUTING_BATCHNAME_" & sRoutingIdentifier) Then
                    'the new batch name may only be set optionally by branching action
                    'if its is not given the queue name of the module will be used
                    sBatchName = m_oXRootFolder.XValues.Item("KTM_DOCUMENTROUTING_BATCHNAME_" & sRoutingIdentifier)
                End If

                Dim sNewBatchClass As String = String.Empty

                'check if a batch class change is part of the docrouting.
                If m_oXRootFolder.XValues.ItemExists("KTM_DOCUMENTROUTING_NEWBATCHCLASS_" & sRoutingIdentifier) Then

                    sNewBatchClass = m_oXRootFolder.XValues.Item("KTM_DOCUMENTROUTING_NEWBATCHCLASS_" & sRoutingIdentifier)
                    ' The flag is recomputed for each identifier. A key holding an empty class
                    ' name counts as no class change.
                    bBatchClassChangeInDocRouting = (sNewBatchClass.Length > 0)

                Else
                    bBatchClassChangeInDocRouting = False
                End If

                'if no batch class change is part of the docrouting: only create the batch.
                'other wise it will be created, when the new batch class is known. 

                If Not bBatchClassChangeInDocRouting Then
                    ' No batch class change 
                    oChildKCBatch = oCurrentBatch.ChildBatchCreate(sBatchName)
                Else
                    'batch class change
                    Try
                        ' Any failure here is reported as "batch class not found", and the
                        ' original exception text is not kept.
                        oChildKCBatch = oCurrentBatch.ChildBatchCreateWithBatchClass(sBatchName, sNewBatchClass)
                    Catch e As Exception
                        ' if the batch class of the target module is invalid, raise an error.
                        Throw New Exception(String.Format(My.Resources.clsMailroomBatch_lng.DocRoutingBatchClassNotFound, sNewBatchClass))
                    End Try
                End If
                'create the new batch, (init etc)
                Dim oMBChildBatch As MailroomBatch
                ' The child is built with the same batch manager info, module type and web flag as
                ' this batch.
                oMBChildBatch = New MailroomBatch(m_oBatchManagerInfo, oChildKCBatch.ACDBBatch, m_ModuleType, m_bIsWeb)
                ' set web client flags
                If bBatchClassChangeInDocRouting = False Then
                    ' The web client settings come from the current project. They are applied only
                    ' when the child keeps the same batch class.
                    oMBChildBatch.ActivateWebClient(WebClientType.tmWebDocumentReview, CascadeProject.WebBasedDocumentReviewEnabled)
                    oMBChildBatch.ActivateWebClient(WebClientType.tmWebCorrection, CascadeProject.WebBasedCorrectionEnabled)
                    oMBChildBatch.ActivateWebClient(WebClientType.tmWebValidation, CascadeProject.WebBasedValidationEnabled)
                    oMBChildBatch.ActivateWebClient(WebClientType.tmWebVerification, CascadeProject.WebBasedVerificationEnabled)
                End If

                Dim NewXRootFolder As New CscXFolder
                ' Each child gets its own Folder.xfd inside its own image path.
                NewXRootFolder.FileName = oMBChildBatch.BatchImagePath & "\Folder.xfd"

                ' With a class change the child is not bound to this project. Its root folder is
                ' left for the target module to initialize.
                If bBatchClassChangeInDocRouting = False Then
                    oMBChildBatch.InitProject(Me.CascadeProject)
                    'init the new root folder
                    oMBChildBatch.InitializeNewRootFolder(NewXRootFolder, m_oXRootFolder)



                    NewXRootFolder.Displayname = oMBChildBatch.Name
                    oMBChildBatch.SetDisplayText()
                Else
                    ' set flag that the root folder is not initialized because the batch will be routed to the chosen module and then the root folder will be initialized there.
                    NewXRootFolder.XValues.Set("KTM_ROOTFOLDER_NOT_INITIALIZED", "1")
                End If


                'get all data elements where we need to move to
                Dim oBatchDataElement_SP2 As DBLiteOpt_9SP2.ACDataElement = Nothing
                Dim oDocsDataElement_KC9 As DBLiteOpt_9.ACDataElement = Nothing
                Dim oFoldersDataElement_KC9 As DBLiteOpt_9.ACDataElement = Nothing
                Dim oDocsDataElement_KC9sp2 As DBLiteOpt_9SP2.ACDataElement = Nothing
                Dim oFoldersDataElement_KC9sp2 As DBLiteOpt_9SP2.ACDataElement = Nothing
                ' KC8 has already returned, so the Else branch handles every newer version through
                ' the 9SP2 element types.
                If m_CurrentKCVersion = KCVersion.KC9 Then

                    Dim oTargetBatchDataElement_KC9 As DBLiteOpt_9.ACDataElement
                    Dim oMBChildBatchRootElement_KC9 As DBLiteOpt_9.ACDataElement
                    oMBChildBatchRootElement_KC9 = oMBChildBatch.RootElement

                    oTargetBatchDataElement_KC9 = oMBChildBatchRootElement_KC9.FindChildElementByName("Batch")
                    oDocsDataElement_KC9 = oTargetBatchDataElement_KC9.FindChildElementByName("Documents")
                    oFoldersDataElement_KC9 = oTargetBatchDataElement_KC9.FindChildElementByName("Folders")
                Else
                    Dim oMBChildBatchRootElement_KC9sp2 As DBLiteOpt_9SP2.ACDataElement
                    oMBChildBatchRootElement_KC9sp2 = oMBChildBatch.RootElement

                    oBatchDataElement_SP2 = oMBChildBatchRootElement_KC9sp2.FindChildElementByName("Batch")
                    oDocsDataElement_KC9sp2 = oBatchDataElement_SP2.FindChildElementByName("Documents")
                    oFoldersDataElement_KC9sp2 = oBatchDataElement_SP2.FindChildElementByName("Folders")
                End If


                'move all folders
                For i As Integer = Me.ACFolderCount To 1 Step -1

                    Dim oMailroomFolder As MailroomFolder
                    oMailroomFolder = Me.GetACFolder(i)
                    Dim oOldXFolder As CscXFolder = oMailroomFolder.XFolder

                    ' Only folders directly under the batch are checked. Subfolders travel with
                    ' their parent folder.
                    If oOldXFolder.XValues.Item("KTM_DOCUMENTROUTING") = sRoutingIdentifier Then

                        Dim oDataElement_KC9 As DBLiteOpt_9.ACDataElement
                        Dim oDataElement_KC9sp2 As DBLiteOpt_9SP2.ACDataElement
                        Dim oNewDataElement_KC9 As DBLiteOpt_9.ACDataElement
                        Dim oNewDataElement_KC9sp2 As DBLiteOpt_9SP2.ACDataElement
                        Dim oDataElement As DBLiteOpt.ACDataElement

                        If m_CurrentKCVersion = KCVersion.KC9 Then

                            oDataElement_KC9 = oMailroomFolder.DataElement

                            oNewDataElement_KC9 = oFoldersDataElement_KC9.MoveElementToBatch(oDataElement_KC9)

                            oNewDataElement_KC9.MoveToFront(oFoldersDataElement_KC9) 'subfolders are deleted by MoveElementToBatch
                            oDataElement = oNewDataElement_KC9
                        Else

                            oDataElement_KC9sp2 = oMailroomFolder.DataElement
                            oNewDataElement_KC9sp2 = oFoldersDataElement_KC9sp2.MoveElementToBatch(oDataElement_KC9sp2)
                            oNewDataElement_KC9sp2.MoveToFront(oFoldersDataElement_KC9sp2) 'subfolders are deleted by MoveElementToBatch
                            oDataElement = oNewDataElement_KC9sp2
                        End If

                        'save the data
                        oMBChildBatch.Refresh()

                        'move all XDocuments
                        NewXRootFolder.Folders.MoveInto(oOldXFolder, 0)

                        'Load XDoc of all documents and delete source data
                        Dim oAllDocs As List(Of ACDocument)
                        ' This loop is also descending, matching the folder move.
                        oAllDocs = oMailroomFolder.GetAllDocuments

                        For j As Integer = oAllDocs.Count - 1 To 0 Step -1

                            Dim oSourceMailroomDoc As MailroomDocument
                            Dim oSourceXDoc As CscXDocument

                            oSourceMailroomDoc = oAllDocs(j)
                            Try
                                ' This loads the XDoc and deletes its source data. If it fails,
                                ' the child is closed in error state and only the message is
                                ' passed on.
                                oSourceXDoc = InternalLoadAndDeleteXDoc(oSourceMailroomDoc)
                            Catch ex As System.Exception
                                oChildKCBatch.BatchClose(ACDB.DorvolinDbState.DORVOLIN_DBSTATE_ERROR, ACDB.DorvolinDbQueue.DORVOLIN_DBQUEUE_NEXT, 0, ex.Message)
                                Throw New Exception(ex.Message)
                            End Try

                            Dim oTargetMailroomDoc As MailroomDocument
                            oTargetMailroomDoc = oMBChildBatch.GetMailroomDocByGUID(oSourceMailroomDoc.GUID)

                            Dim oNewXDocInfo As CscXDocInfo
                            ' If the GUID is not found under the new root folder, the loaded XDoc
                            ' is not saved to the child batch.
                            oNewXDocInfo = Main.GetXDocInfoByDocGUID(NewXRootFolder, oSourceMailroomDoc.GUID)
                            If Not oNewXDocInfo Is Nothing Then
                                InternalRepairAndSaveXDoc(oSourceXDoc, oTargetMailroomDoc.DataElement, oMBChildBatch, oSourceMailroomDoc.XDocInfo.FileName, oNewXDocInfo)
                            End If
                        Next
                    End If
                Next 'folders

                ' The PDF engine is stopped at most once per routing identifier.
                Dim bPdfEngineWasStopped As Boolean = False

                Dim lstDocumentIndexes As List(Of Integer)
                ' The indexes are collected after the folders have moved, so only documents still
                ' in this batch are visited. This includes documents in folders that are not
                ' routed.
                lstDocumentIndexes = GetDocumentIndexes(Me)

                For i As Integer = lstDocumentIndexes.Count - 1 To 0 Step -1

                    Dim oMailroomDoc As MailroomDocument
                    Dim oXDocInfo As CscXDocInfo
                    oMailroomDoc = Me.GetIndexedACDocument(lstDocumentIndexes(i))
                    oXDocInfo = oMailroomDoc.XDocInfo


                    If oXDocInfo.XValues.Item("KTM_DOCUMENTROUTING") = sRoutingIdentifier Then

                        If Not bPdfEngineWasStopped Then
                            ' A read-only page structure means the PDF file is held open. The
                            ' engine is stopped so the file can be deleted.
                            If oXDocInfo.IsPageStructureReadOnly Then
                                'temporarily free the old PDF file so it can be deleted
                                StopPdfEngine()
                                bPdfEngineWasStopped = True
                            End If
                        End If

                        Dim oDataElement_KC9 As DBLiteOpt_9.ACDataElement
                        Dim oNewDataElement_KC9 As DBLiteOpt_9.ACDataElement
                        Dim oDataElement_KC9sp2 As DBLiteOpt_9SP2.ACDataElement
                        Dim oNewDataElement_KC9sp2 As DBLiteOpt_9SP2.ACDataElement
                        Dim oDataElement As DBLiteOpt.ACDataElement

                        'move element to new batch.
                        If m_CurrentKCVersion = KCVersion.KC9 Then

                            oDataElement_KC9 = oMailroomDoc.DataElement

                            oNewDataElement_KC9 = oDocsDataElement_KC9.MoveElementToBatch(oDataElement_KC9)
                            oNewDataElement_KC9.MoveToFront(oDocsDataElement_KC9) 'documents will ALL be deleted by Moveelement to batch!!
                            oDataElement = oNewDataElement_KC9
                        Else

                            oDataElement_KC9sp2 = oMailroomDoc.DataElement


                            ' In the KC9 branch above, bBatchClassChangeInDocRouting is always
                            ' False. Any class change on a version other than KC9SP2_OrNewer
                            ' already returned at the version check, so only this branch needs the
                            ' batch-class-aware move.
                            If bBatchClassChangeInDocRouting = False Then
                                'no batch class change
                                oNewDataElement_KC9sp2 = oDocsDataElement_KC9sp2.MoveElementToBatch(oDataElement_KC9sp2)
                            Else
                                'with batch class change
                                oNewDataElement_KC9sp2 = MoveDocumentToBatchWithNewBatchClass(oDataElement_KC9sp2, oBatchDataElement_SP2)
                            End If

                            oNewDataElement_KC9sp2.MoveToFront(oDocsDataElement_KC9sp2) 'documents will ALL be deleted by Moveelement to batch!!
                            oDataElement = oNewDataElement_KC9sp2
                        End If

                        Dim oXDoc As CscXDocument
                        Try
                            oXDoc = InternalLoadAndDeleteXDoc(oMailroomDoc)
                        Catch ex As System.Exception
                            oChildKCBatch.BatchClose(ACDB.DorvolinDbState.DORVOLIN_DBSTATE_ERROR, ACDB.DorvolinDbQueue.DORVOLIN_DBQUEUE_NEXT, 0, ex.Message)
                            Throw New Exception(ex.Message)
                        End Try

                        'copy the new values to the xdoc.



                        If bBatchClassChangeInDocRouting = True Then
                            ' The CSS values must be copied to the new data element before the
                            ' loop below deletes every key that starts with "AC_".
                            For k As Integer = 0 To oXDoc.XValues.Count - 1
                                Dim oCXValue As CscXValue = oXDoc.XValues.ItemByIndex(k)
                                'set the document css-values
                                If oCXValue.Key.StartsWith("AC_CSS_") Then
                                    If oCXValue.[MustSynchronize] Then
                                        SetCSSValue(oDataElement, CSSType.DocType, oCXValue.Key.Replace("AC_CSS_", ""), oCXValue.Value, m_bUseUTF7EncodingForCSS)
                                    End If
                                End If
                            Next

                            'delete all fields with ktm_ and ac_ prefix from folder.xfd
                            For j As Integer = oXDoc.XValues.Count - 1 To 0 Step -1
                                Dim oCXValue As CscXValue = oXDoc.XValues.ItemByIndex(j)

                                If oCXValue.Key.StartsWith("KTM_") OrElse oCXValue.Key.StartsWith("AC_") OrElse oCXValue.Key.StartsWith("__DOCGUID") Then
                                    oXDoc.XValues.Delete(oCXValue.Key)
                                End If
                            Next
                            ' With a batch class change, annotations and document information are
                            ' cleared along with the KTM_, AC_ and __DOCGUID values.
                            oXDoc.Annotations.Clear()
                            oXDocInfo.ClearDocumentInformation()
                        End If

                        ' The loops run from the last item to the first and insert each at
                        ' position 0, so the original order is kept. With documents A, B, C: C
                        ' goes in first, then B before it, then A before that, giving A, B, C. The
                        ' folder MoveInto above and the MoveToFront calls follow the same rule.
                        NewXRootFolder.MoveDocumentIntoFolder(oXDocInfo, 0)
                        InternalRepairAndSaveXDoc(oXDoc, oDataElement, oMBChildBatch, oXDocInfo.FileName, oXDocInfo)
                    End If
                    ' This is called for every visited document, whether it matched or not, so
                    ' loaded documents are released.
                    oXDocInfo.UnloadDocument()
                Next

                'remove documentrouting information from currect folder.xfd
                RemoveDocumentRoutingInformation(NewXRootFolder)


                ' The BatchSeparated flag is carried over only when the batch class stays the
                ' same.
                If bBatchClassChangeInDocRouting = False Then
                    'copy batchseparated.flag or pagesseparated.flag from current folder.xfd. the flags are handled here as there can be different queues.
                    'For more details, see Cascade API doc.
                    If GetBatchFlag("BatchSeparated.Flag") Then
                        oMBChildBatch.SetBatchFlag("BatchSeparated.Flag")
                    End If
                End If

                If bBatchClassChangeInDocRouting = False Then

                    If Not m_bIsModuleServer Then
                        'raise a Cascadeproject event
                        modMain.RaiseEventApplicationInitializeBatch(Me.CascadeProject, NewXRootFolder)

                        'raise CascadeProject validate batch so that settings in cascade client and webservices are same
                        Me.CascadeProject.ValidateBatch(NewXRootFolder)
                    End If
                End If

                ' The child root folder is saved first. The parent root is saved after it, now
                ' that its routed documents and folders have been removed.
                SaveXRootFolder(NewXRootFolder)


                ' Raise the CascadeProject validateBatchEvent in modules (not in module server)
                If Not m_bIsModuleServer Then
                    Me.CascadeProject.ValidateBatch(m_oXRootFolder)
                End If

                SaveXRootFolder(m_oXRootFolder)
                Dim oModifiedInfo As ModifiedInfo
                oModifiedInfo = Nothing

                Dim bBatchCloseFailed As Boolean
                bBatchCloseFailed = False

                Dim sCloseErrors As String
                sCloseErrors = String.Empty

                'close the batch with the modified data.
                If Not bBatchClassChangeInDocRouting Then

                    ' Only the path without a class change is closed here. Any exception marks the
                    ' close as failed, and the loop carries on with the error handling below.
                    Try
                        'we have inserted data, so initialize the cascade batch again here.
                        oMBChildBatch.Refresh()

                        Dim sErrorMessage As String
                        sErrorMessage = String.Empty
                        Dim bInitReturn As Boolean
                        bInitReturn = oMBChildBatch.InitializeRootFolder(sErrorMessage)
                        If bInitReturn = False Then
                            ' The child is put into error state before the exception, so it does
                            ' not stay open.
                            oChildKCBatch.BatchClose(ACDB.DorvolinDbState.DORVOLIN_DBSTATE_ERROR, ACDB.DorvolinDbQueue.DORVOLIN_DBQUEUE_NEXT, 0, sErrorMessage)
                            Throw New Exception(sErrorMessage)
                        End If

                        If oMBChildBatch.XRootFolder.Modified Then
                            SaveXRootFolder(oMBChildBatch.XRootFolder)
                        End If

                        If Not m_bIsModuleServer Then
                            'Event Raising in non modules application

                            modMain.RaiseEventBatchClose(Me.CascadeProject, oMBChildBatch.XRootFolder, oModifiedInfo, True, True, Galtarix.Cascade.Project.CscBatchCloseMode.CscBatchCloseChild)

                            'Now we can check if all data in the batch where valid and possibly  raise validates
                            If Me.CascadeProject.ValidateAfterBatchRestructuring And oModifiedInfo.IsSomethingModified Then
                                Me.CascadeProject.ValidateBatch(oMBChildBatch.XRootFolder)
                            End If
                            modMain.SaveBatch(oMBChildBatch.XRootFolder, True, True, sCloseErrors)

                            ' sync changed cascade information back to KCDB in order to close and release the batch in the server
                            oMBChildBatch.SynchronizeXRootFolderToKCBatch(oModifiedInfo, False)


                        Else
                            ' Event Raising in module server

                            ' here we raise the event batchClose() so that the Server has the opportunity to set metadata
                            ' before BatchClose() has been executed. Cause of this delayed BatchClose() is that it is possible
                            ' to vote for another queue name by using setNextQueueName() 

                            'Now we can check if all data in the batch where valid and possibly  raise validates
                            'according to the current validation mask
                            RaiseEvent DelegateRaiseEventBatchClose(oMBChildBatch, Galtarix.Cascade.Project.CscBatchCloseMode.CscBatchCloseChild, oModifiedInfo, bBatchCloseFailed, sCloseErrors)

                        End If

                    Catch ex As System.Exception
                        bBatchCloseFailed = True
                        ' The failure text is added to sErrors here. sCloseErrors is then cleared
                        ' before the error close below.
                        sErrors = sErrors + sCloseErrors + vbNewLine + ex.Message
                        InternalLog(ErrorTypes.KCL_ERROR_WRITE_TO_LOG, "PerformDocumentRouting - BatchCloseChildBatch", ex.Message)
                    End Try
                End If

                sCloseErrors = String.Empty
                If bBatchCloseFailed Then
                    'set child batch to error state, if the batch close for 
                    'processing has failed
                    Try
                        oChildKCBatch.BatchClose(ACDB.DorvolinDbState.DORVOLIN_DBSTATE_ERROR, ACDB.DorvolinDbQueue.DORVOLIN_DBQUEUE_NEXT, 0, sCloseErrors)
                    Catch ex As System.Exception
                        sErrors = sErrors + sCloseErrors + vbNewLine + ex.Message
                        InternalLog(ErrorTypes.KCL_ERROR_WRITE_TO_LOG, "PerformDocumentRouting - BatchCloseChildBatchError", ex.Message)
                    End Try
                    oMBChildBatch.Dispose()
                    oChildKCBatch = Nothing
                    ' We need not check the next case if this one is true
                    Continue For
                End If

                'check in module settingas if the next queue is set.
                'the batch close with modules id is only necessary in batch class change mode.
                If m_oXRootFolder.XValues.ItemExists("KTM_DOCUMENTROUTING_QUEUE_" & sRoutingIdentifier) And Not bBatchClassChangeInDocRouting Then

                    Dim sQueueName As String = m_oXRootFolder.XValues.Item("KTM_DOCUMENTROUTING_QUEUE_" & sRoutingIdentifier)

                    If Len(sQueueName) > 0 Then
                        'this is working, because docrouting is already performed in BATCH MODE and file locations are not 
                        'changed so far from the point where docrouting is performed, to the  BATCH MODE at the point this check 
                        'is performed, that's whis moduleuid is now determined for the open handle of the batch
                        Dim sNextModuleID As String = GetNextModuleID(sQueueName)

                        Try
                            'now we close the child batch by using the moduleID of the queue which shall be set as the next one.
                            'Due to this KC does batch close and batch open at once, by internally moving all files
                            'to the other batch image directory. Due to this, the childbatch can be deleted
                            oChildKCBatch.BatchCloseWithModuleID(sNextModuleID, ACDB.DorvolinDbState.DORVOLIN_DBSTATE_READY)
                        Catch ex As Exception
                            sErrors = sErrors + String.Format(My.Resources.clsMailroomBatch_lng.Msg_Err_ClosingChildBatchWithModuleIDFailed, sNextModuleID, ex.Message) + vbNewLine
                        End Try
                    End If
                Else
                    'no next queue set: just close the batch.

                    Dim iRejected As Integer

                    ' Rejected documents or pages send the child to error state instead of ready.
                    If (oMBChildBatch.RejectedDocumentCount > 0 OrElse oMBChildBatch.RejectedPageCount > 0) Then
                        iRejected = 1
                    Else
                        iRejected = 0
                    End If

                    Dim bvalue As Boolean = iRejected <> 0
                    If bvalue Then
                        'set batch to error status when the batch contains rejected docs/pages
                        InternalLog(ErrorTypes.KCL_ERROR_WRITE_TO_LOG, "",
                                    String.Format(My.Resources.clsMailroomBatch_lng.Child_BatchRejectMsg, oChildKCBatch.ACDBBatch.Name))

                        Dim sErrorMessage As String = My.Resources.clsMailroomBatch_lng.BatchRejectMsg
                        oChildKCBatch.BatchClose(ACDB.DorvolinDbState.DORVOLIN_DBSTATE_ERROR, ACDB.DorvolinDbQueue.DORVOLIN_DBQUEUE_NEXT, 0, sErrorMessage)
                    Else
                        oChildKCBatch.BatchClose(ACDB.DorvolinDbState.DORVOLIN_DBSTATE_READY, ACDB.DorvolinDbQueue.DORVOLIN_DBQUEUE_NEXT, 0, "")
                    End If
                End If
                'dispose the child batch
                oMBChildBatch.Dispose()
                oChildKCBatch = Nothing
                ' Each child's objects are released before the next identifier is processed.
                System.GC.Collect()
            Next 'docroutingidentifiers


        Catch ex As Exception
            ' If the error close fails, that failure is ignored so the original exception is
            ' rethrown with its stack.
            If Not oChildKCBatch Is Nothing Then
                'if any exception occured, set tha batch which was created to 
                'error state
                Try
                    oChildKCBatch.BatchClose(ACDB.DorvolinDbState.DORVOLIN_DBSTATE_ERROR, ACDB.DorvolinDbQueue.DORVOLIN_DBQUEUE_NEXT, 0, ex.Message)
                Catch ex1 As Exception
                    'throw original exception
                End Try
            End If
            ' Throw without an argument keeps the original exception and stack.
            Throw
        Finally
            'reset the access permissions for the root folder to the original state.
            m_oXRootFolder.SetFolderAccessPermissions(lRootFolderOldAccessPermissions)
        End Try
        Return sErrors
    End Function

#End Region

#Region "GetDocumentIndexes"

    ''' <summary>
    ''' The indexes are 1-based and collected depth-first. Batch-level documents come first, then
    ''' each folder's documents and subfolders in turn. Processing them from the end visits the last
    ''' document first.
    ''' </summary>
    Private Shared Function GetDocumentIndexes(batch As ACBatch) As List(Of Integer)
        Dim documentIndexes = New List(Of Integer)()

        For j As Integer = 1 To batch.ACDocumentCount
            documentIndexes.Add(batch.GetACDocument(j).InternalIndex)
        Next

        For i As Integer = 1 To batch.ACFolderCount
            documentIndexes.AddRange(GetDocumentIndexes(batch.GetACFolder(i)))
        Next

        Return documentIndexes
    End Function

    ''' <summary>
    ''' This is the recursive helper for nested folders, with the same ordering as the batch-level
    ''' overload.
    ''' </summary>
    Private Shared Function GetDocumentIndexes(folder As ACFolder) As IEnumerable(Of Integer)
        Dim documentIndexes = New List(Of Integer)()

        For j As Integer = 1 To folder.ACDocumentCount
            documentIndexes.Add(folder.ACDocument(j).InternalIndex)
        Next

        For i As Integer = 1 To folder.ACFolderCount
            documentIndexes.AddRange(GetDocumentIndexes(folder.ACFolder(i)))
        Next
        Return documentIndexes
    End Function

#End Region

#Region "StopPdfEngine"
    ''' <summary>
    ''' This stops the shared PDF library engine through a temporary instance and releases that COM
    ''' wrapper immediately. The log message says the engine is restarted on demand.
    ''' </summary>
    Private Sub StopPdfEngine()
        Dim oPdfDoc As CscPDFDocument

        oPdfDoc = New CscPDFDocument
        oPdfDoc.StopPDFLibEngine()


        System.Runtime.InteropServices.Marshal.ReleaseComObject(oPdfDoc)

        InternalLog(ErrorTypes.KCL_DEBUG_WRITE_TO_LOG, "StopPdfEngine", "PDF Engine will be stopped and restarted on demand to prevent locking errors.")
    End Sub

#End Region

#End Region

End Class
