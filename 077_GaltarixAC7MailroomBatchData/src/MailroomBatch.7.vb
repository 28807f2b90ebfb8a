' Links the capture batch's folder and document tree to the XFolder/XDoc tree of a Cascade project
' and keeps batch metadata in XValues in step. InitializeFolder walks a mail folder recursively,
' creating an XDoc per document through InitDocument and a child XFolder per subfolder, while
' MapFolder and MapDocument attach an already existing XFolder tree by position. Both paths copy
' index fields, table rows, CSS entries and rejection state into XValues under the prefixes
' AC_FIELD_, AC_TABLE_, AC_CSS_ and AC_REJECTED_, always deleting the prefixed entries first so no
' stale values remain. CreateDocumentListToProcess sets the per-document classify, extract and
' validate flags and counts skipped documents in m_DocumentToSkipCount, which MapDocument can
' lower again on a module server.
Option Strict On
Option Explicit On 

Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.AC7.BatchData
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.Image2
Imports Galtarix.Cascade.XDoc2
Imports System.IO
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.OEM
Imports Galtarix.KC8.DBLite
Imports Galtarix.KC9SP2.DBLite
Imports Galtarix.KC9.DBLite

#If Not CONSOLEAPP Then
Imports Galtarix.AC7.Mailroom.Common.ReadThumbnails
#End If

Partial Public Class MailroomBatch
    Inherits Galtarix.AC7.BatchData.ACBatch
 
    ''' <summary>
    ''' Number of non-deleted documents whose ToProcess is False; reset and counted in
    ''' CreateDocumentListToProcess, and decremented in MapDocument when an inconsistent XDoc forces
    ''' a skipped document back into processing.
    ''' </summary>
    Private m_DocumentToSkipCount As Integer
    Private m_Project As CscProject
    ''' <summary>
    ''' Used here only to put ProductName into a log message in InitDocument.
    ''' </summary>
    Private m_IOEMBase As Galtarix.OEM.IOEM_Base
    ''' <summary>
    ''' Initialized with the project in InitProject; supplies the CSS_CopyProject and
    ''' CSS_SupportACIS flags exposed below.
    ''' </summary>
    Private m_oACBatchMapping As ACBatchMapping



    Private m_bHighAvailability As Boolean

    ''' <summary>
    ''' Drives per-module behaviour: Server1/Server2 flag rules in CreateDocumentListToProcess, and
    ''' the validation, document review and KB handling in InitDocument and MapDocument.
    ''' </summary>
    Private m_ModuleType As eModuleType


    ''' <summary>
    ''' When True, InitDocument recreates every inconsistent XDoc and MapDocument rechecks
    ''' consistency and may replace the XDoc.
    ''' </summary>
    Private m_bIsModuleServer As Boolean

    ''' <summary>
    ''' Passed to every CSS read and write so that copying to XValues and restoring from them use
    ''' the same encoding.
    ''' </summary>
    Private m_bUseUTF7EncodingForCSS As Boolean


    ''' <summary>
    ''' Keyed by batch module ID; the value is the predefined entry from GetPredefinedModuleIDs, or
    ''' the ID itself when there is none. Built in InitProject.
    ''' </summary>
    Private m_sModuleIDs As SortedList(Of String, String)

 
    ''' <summary>
    ''' Reused across calls to CreateDocumentListToProcess: cleared rather than reallocated.
    ''' </summary>
    Private m_oDocsToProcess As List(Of MailroomDocument)

    Public Event Log As LogEventHandler

    Public Event LogDebug As LogDebugEventHandler

    ''' <summary>
    ''' Initializes all docs below the given mailsubfolder.
    ''' </summary>
    ''' <param name="oOldRootFolder">
    ''' If not nothing this is the root xfolder from the xfolder which closed because of the update.
    ''' </param>
    Private Sub InitializeFolder(ByVal oMailFolder As MailroomFolder, ByVal oParentXFolder As CscXFolder, ByVal oOldRootFolder As CscXFolder)
        Dim oNewXFolder As CscXFolder


        ' Documents are appended to oParentXFolder before child folders are created, in batch
        ' order; MapFolder later matches documents and folders purely by that position.
        For nIndex As Integer = 1 To oMailFolder.ACDocumentCount
            Dim oDoc As MailroomDocument
            oDoc = CType(oMailFolder.ACDocument(nIndex), MailroomDocument)
            InitDocument(oDoc, oParentXFolder)
        Next

        For nChildIndex As Integer = 1 To oMailFolder.ACFolderCount
            Dim oChildMailFolder As MailroomFolder
            oChildMailFolder = CType(oMailFolder.ACFolder(nChildIndex), MailroomFolder)

            ' InitFolder creates the child XFolder under the current one; the recursive call then
            ' fills it with that subfolder's documents and folders.
            oNewXFolder = InitFolder(oChildMailFolder, oParentXFolder, oOldRootFolder)

            InitializeFolder(CType(oMailFolder.ACFolder(nChildIndex), MailroomFolder), oNewXFolder, oOldRootFolder)
        Next

        ' With an old root, folder properties are carried over from the old folder with the same
        ' __FLDGUID, but only if it sits at the same tree level, so a same-GUID folder at another
        ' depth is ignored.
        If oOldRootFolder IsNot Nothing Then
            Dim sNewGUID As String = String.Empty
            Dim oOldXFolder As CscXFolder
            sNewGUID = oParentXFolder.XValues.Item("__FLDGUID")
            oOldXFolder = GetXFolderByGUID(sNewGUID, oOldRootFolder)
            If oOldXFolder IsNot Nothing AndAlso oOldXFolder.Level = oParentXFolder.Level Then
                CopyFolderProperties(oParentXFolder, oOldXFolder)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the fields of a MailroomFolder to XDoc.
    ''' It used just the name of a Mailroomfield not the mapped XDoc fieldname
    ''' </summary>
    Private Sub CopyFolderFields(ByVal oMailFolder As MailroomFolder, _
                           ByVal oXFolder As CscXFolder)
        Dim bDisplayChanged As Boolean = False

        Dim bWriteCreateAsXValue As Boolean


        ' Walks the XFolder's fields (0-based) and finds a mapping by the XFolder field name;
        ' fields without a mapping keep their current text.
        For nIndex As Integer = 0 To oXFolder.Fields.Count - 1
            Dim oXFolderField As CscXFolderField
            Dim oFieldMapping As ACFolderFieldMapping
            Dim oACIndexField As ACIndexField
            oXFolderField = oXFolder.Fields.ItemByIndex(nIndex)
            oFieldMapping = oMailFolder.FolderMapping.FieldMapping(oXFolderField.Name)
            If oFieldMapping IsNot Nothing Then
                oACIndexField = oMailFolder.GetFieldByName(oFieldMapping.ACFolderFieldName)
                ' Only a real text change sets bDisplayChanged, so the display text is rebuilt
                ' only when at least one mapped value differed.
                If oXFolderField.Text <> oACIndexField.Value Then
                    oXFolderField.Text = oACIndexField.Value
                    bDisplayChanged = True
                End If
            End If
        Next

        If bDisplayChanged Then
            oMailFolder.SetDisplayText(oXFolder)
        End If
        ' AC fields will no longer be copied to XValues during Folder update. Instead they will only be copied when saving the batch.
        ' This makes copying of a batch where a module with write access on Doclevel is not active much faster.
        DeleteFolderXValuesWithPrefix("AC_FIELD_", oXFolder)
        ' Writing defaults to on; from KC10SP2 onward the batch mapping's CSS_CreateFieldXValues
        ' flag decides.
        bWriteCreateAsXValue = True
        If Galtarix.AC7.BatchDef.AscentInfo.KC10SP2OrGreater Then
            bWriteCreateAsXValue = Me.BatchMapping.CSS_CreateFieldXValues
        End If
        If bWriteCreateAsXValue Then
            For nIndex1 As Integer = 1 To oMailFolder.GetFieldCount
                Dim oACIndexField As ACIndexField
                oACIndexField = oMailFolder.GetFieldByIndex(nIndex1)
                ' Field "Account" with value "42" becomes XValue "AC_FIELD_Account" = "42".
                oXFolder.XValues.Set("AC_FIELD_" & oACIndexField.Name, oACIndexField.Value)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies all folder metadata to XValues for Post Processing.
    ''' </summary>
    Private Sub CopyFolderCSSToXValues(ByVal oMailFolder As MailroomFolder, ByVal oXFolder As CscXFolder)

        ' Clearing first drops CSS keys that no longer exist on the folder.
        DeleteFolderXValuesWithPrefix("AC_CSS_", oXFolder)

        ' copy CSSInfo to XValues for Doc
        For nCountCSS As Integer = 1 To oMailFolder.GetCSSCount
            Dim sKey As String = ""
            Dim sValue As String = ""
            oMailFolder.GetCSSByIndex(nCountCSS, sKey, sValue, Me.m_bUseUTF7EncodingForCSS)

            ' Keys beginning with "TM." are never copied, so RestoreFolderCSSFromXValues never
            ' writes them back either.
            If sKey.StartsWith("TM.") Then
                Continue For
            End If
            ' CSS key "Route" is stored as XValue "AC_CSS_Route".
            oXFolder.XValues.Set("AC_CSS_" & sKey, sValue)
        Next
    End Sub

    ''' <summary>
    ''' Restores AC_CSS values stored in XValues to the folder after the latest update.
    ''' </summary>
    ''' <param name="oMailFolder">Mailroom folder.</param>
    ''' <param name="oXFolder">Corresponding KCM folder.</param>
    Private Sub RestoreFolderCSSFromXValues(ByVal oMailFolder As MailroomFolder, ByVal oXFolder As CscXFolder)
        For nCountValue As Integer = 0 To oXFolder.XValues.Count - 1
            Dim sKey As String = ""
            Dim sValue As String = ""
            Dim oFolderValue As CscXValue = oXFolder.XValues.ItemByIndex(nCountValue)
            ' Only entries flagged MustSynchronize with the AC_CSS_ prefix are restored; stripping
            ' the prefix turns "AC_CSS_Route" back into "Route", the inverse of
            ' CopyFolderCSSToXValues.
            If oFolderValue.MustSynchronize AndAlso oFolderValue.Key.StartsWith("AC_CSS_") = True Then
                sValue = oFolderValue.Value
                sKey = oFolderValue.Key.Substring("AC_CSS_".Length)

                oMailFolder.SetCSSValue(sKey, sValue, m_bUseUTF7EncodingForCSS)
            End If
        Next
    End Sub
 
    ''' <summary>
    ''' Attaches an existing XFolder tree by position: the nth document maps to DocInfos(n-1) and
    ''' the nth child folder to Folders(n-1), so both trees must have the same shape and order, as
    ''' InitializeFolder builds them.
    ''' </summary>
    Private Sub MapFolder(ByVal oMailFolder As MailroomFolder, ByVal oXFolder As CscXFolder)
        Dim sOldFolderGUID As String
        Dim sNewFolderGUID As String

        sOldFolderGUID = oXFolder.XValues.Item("__FLDGUID")
        sNewFolderGUID = oMailFolder.GUID

        oMailFolder.XFolder = oXFolder
        ' now write folder metadata into XDoc
        CopyFolderFields(oMailFolder, oXFolder)
        ' Folder fields and CSS are refreshed before recursing, so each folder's XValues are
        ' current before its documents and children are mapped.
        CopyFolderCSSToXValues(oMailFolder, oXFolder)

        For nDocIndex As Integer = 1 To oMailFolder.ACDocumentCount
            MapDocument(CType(oMailFolder.ACDocument(nDocIndex), MailroomDocument), _
                        oXFolder.DocInfos.ItemByIndex(nDocIndex - 1))
        Next nDocIndex

        For nChildFolder As Integer = 1 To oMailFolder.ACFolderCount
            MapFolder(CType(oMailFolder.ACFolder(nChildFolder), MailroomFolder), _
                      oXFolder.Folders.ItemByIndex(nChildFolder - 1))
        Next nChildFolder

    End Sub

    Private Sub AddRejectionStateToXValues(ByVal oMailDoc As MailroomDocument, _
                        ByVal oXDocInfo As CscXDocInfo)
        ' Deleting every AC_REJECTED_ entry first clears marks of documents or pages that are no
        ' longer rejected; the page note keys share this prefix and are cleared too.
        DeleteDocumentXValuesWithPrefix("AC_REJECTED_", oXDocInfo)

        If oMailDoc.IsRejected Then
            oXDocInfo.XValues.Set("AC_REJECTED_DOCUMENT", "1")
            oXDocInfo.XValues.Set("AC_REJECTED_DOCUMENT_NOTE", oMailDoc.RejectNote)
        End If

        ' Pages are numbered from 1: if page 2 is rejected, the keys written are
        ' "AC_REJECTED_PAGE2" = "1" and "AC_REJECTED_PAGE_NOTE2" holding its note.
        For nPageIndex As Integer = 1 To oMailDoc.PageCount
            If oMailDoc.Page(nPageIndex).IsRejected Then
                oXDocInfo.XValues.Set("AC_REJECTED_PAGE" & nPageIndex.ToString, "1")
                oXDocInfo.XValues.Set("AC_REJECTED_PAGE_NOTE" & nPageIndex.ToString, oMailDoc.Page(nPageIndex).RejectNote)
            End If
        Next
    End Sub

    Private Sub CopyDocumentFieldsToXValues(ByVal oMailDoc As MailroomDocument, _
                                     ByVal oXDocInfo As CscXDocInfo)
        Dim bWriteCreateAsXValue As Boolean
        ' Same switch as in CopyFolderFields: always write before KC10SP2, otherwise follow
        ' CSS_CreateFieldXValues.
        bWriteCreateAsXValue = True
        If Galtarix.AC7.BatchDef.AscentInfo.KC10SP2OrGreater Then
            bWriteCreateAsXValue = Me.BatchMapping.CSS_CreateFieldXValues
        End If
        ' AC fields will no longer be copied to XValues during Folder update. Instead they will only be copied when saving the batch.
        ' This makes copying of a batch where a module with write access on Doclevel is not active much faster.
        DeleteDocumentXValuesWithPrefix("AC_FIELD_", oXDocInfo)
        If bWriteCreateAsXValue Then
            For nIndex As Integer = 1 To oMailDoc.GetFieldCount
                Dim oACIndexField As ACIndexField
                oACIndexField = oMailDoc.GetFieldByIndex(nIndex)
                oXDocInfo.XValues.Set("AC_FIELD_" + oACIndexField.Name, oACIndexField.Value)
            Next
        End If

        ' AC table data will no longer be copied to XValues during Folder update. Instead they will only be copied when saving the batch.
        ' This makes copying of a batch where a module with write access on Doclevel is not active much faster.
        DeleteDocumentXValuesWithPrefix("AC_TABLE_", oXDocInfo)
        If bWriteCreateAsXValue Then
            For nIndex As Integer = 1 To oMailDoc.GetTableCount
                Dim oACTable As ACTable
                oACTable = oMailDoc.GetTableByIndex(nIndex)
                ' Each table row becomes one XValue with 0-based row numbers: table "Items", row
                ' 0, with values "A" and "5" gives key "AC_TABLE_Items_ROW_0" and value "A", a
                ' tab, then "5".
                For nRowIndex As Integer = 0 To oACTable.RowCount - 1
                    Dim oACRow As ACTableRow
                    oACRow = oACTable.GetRow(nRowIndex)

                    Dim sRowTextTSV As String
                    Dim oField As ACIndexField
                    sRowTextTSV = ""
                    For nFieldIndex As Integer = 0 To oACRow.IndexFieldCount - 1
                        ' A tab is added only between fields, so there is no leading or trailing
                        ' tab, and a row without fields yields an empty string.
                        If nFieldIndex > 0 Then
                            sRowTextTSV &= vbTab
                        End If

                        oField = oACRow.GetFieldByIndex(nFieldIndex)
                        sRowTextTSV &= oField.Value
                    Next nFieldIndex
                    oXDocInfo.XValues.Set("AC_TABLE_" & oACTable.Name & "_ROW_" & nRowIndex, sRowTextTSV)
                Next nRowIndex

            Next nIndex
        End If
    End Sub

    Private Sub CopyDocumentCSSToXValues(ByVal oMailDoc As MailroomDocument, ByVal oXDocInfo As CscXDocInfo)
        ' sKey and sValue are shared by the document and page loops; each GetCSSByIndex call
        ' overwrites them through its ByRef arguments.
        Dim sValue As String = ""

        Dim sKey As String = ""

        ' copy CSSInfo to XValues for Doc
        DeleteDocumentXValuesWithPrefix("AC_CSS_", oXDocInfo)
        For nCountCSS As Integer = 1 To oMailDoc.GetCSSCount
            oMailDoc.GetCSSByIndex(nCountCSS, sKey, sValue, Me.m_bUseUTF7EncodingForCSS)

            If sKey.StartsWith("TM.") Then
                Continue For
            End If
            oXDocInfo.XValues.Set("AC_CSS_" & sKey, sValue)
        Next nCountCSS

        ' Copy CSS data from pages to XValues for KCM.
        For nPageIndex As Integer = 1 To oMailDoc.PageCount
            Dim oPageObject As MailroomPage = CType(oMailDoc.Page(nPageIndex), MailroomPage)
            For nCountPageCSS As Integer = 1 To oPageObject.GetCSSCount
                oPageObject.GetCSSByIndex(nCountPageCSS, sKey, sValue, Me.m_bUseUTF7EncodingForCSS)

                If sKey.StartsWith("TM.") Then
                    Continue For
                End If
                ' Page CSS goes onto the document's XDocInfo with the page number in the key: key
                ' "Route" on page 3 becomes "AC_CSS_PAGE3_Route".
                oXDocInfo.XValues.Set("AC_CSS_" & String.Format("PAGE{0}_", nPageIndex.ToString) & sKey, sValue)
            Next nCountPageCSS
        Next


    End Sub

    ''' <summary>
    ''' Maps one document onto an existing XDocInfo, passing the GUID previously stored in __DOCGUID
    ''' to InitXDocInfo, then refreshes all AC_ XValues in the same order as InitDocument.
    ''' </summary>
    Private Sub MapDocument(ByVal oMailDoc As MailroomDocument, ByVal oXDocInfo As CscXDocInfo)
        Dim sOldDocGUID As String
        Dim sNewDocGUID As String
        Dim bXDocOK As Boolean

        sOldDocGUID = oXDocInfo.XValues.Item("__DOCGUID")
        sNewDocGUID = oMailDoc.GUID

        oMailDoc.InitXDocInfo(oXDocInfo, sOldDocGUID)

        If m_bIsModuleServer Then
            'This is KCM server. Underlying xdoc may or not be correctly mapped to Mailroom document.
            'If xdoc and mailroom documents are not consistent, they will be marked by modifications done by OLL module done on
            'KCM server.
            Dim oXDoc As CscXDocument = Nothing
            ' Checks against the XDoc held by the doc info rather than a file; any XDoc returned
            ' through oXDoc is released below.
            bXDocOK = oMailDoc.CheckXDocConsistency("", oXDoc)
            If Not bXDocOK Then
                'Document corrections have been made on KCM server.
                'Lets not update full project. Lets send documents that have structure changes only.
                RaiseEvent LogDebug([Global].ErrorTypes.LogFileOnly, "MapDocument", Me.GetDocChangeStateMessage(oMailDoc))
                ' A document that was marked to skip is switched to full classification,
                ' extraction and validation, and the skip count is lowered so it still matches
                ' CreateDocumentListToProcess.
                If oMailDoc.ToProcess = False Then
                    oMailDoc.ToProcess = True
                    oMailDoc.doClassification = True
                    oMailDoc.doExtraction = True
                    oMailDoc.doValidation = True
                    Me.m_DocumentToSkipCount -= 1
                End If
                ' The loaded document is unloaded before a fresh XDoc, created with overwrite
                ' True, replaces the one saved on disk.
                oXDocInfo.UnloadDocument()
                oXDoc = oMailDoc.CreateXDoc(oMailDoc.DefaultXDocFilename, True) 'Create a new XDoc and overwrite the XDoc that was already saved to disk.
                oXDocInfo.ReplaceXDoc(oXDoc)
            End If

            ' Releases the images of whichever XDoc was checked or created here.
            If Not oXDoc Is Nothing Then
                oXDoc.CDoc.UnloadImages()
                oXDoc = Nothing
            End If

            If oMailDoc.XDocInfo IsNot Nothing Then
                ' set license to Counted if necessary
                ' This happens in KCM server where the XDoc is already consistent.
                ' Since no call of CreateXDocDoc will happen we will have to call SetLicenseCounted here.
                For Each nVolumeID As Integer In KCVolumeIDs
                    oMailDoc.SetLicenseCounted(nVolumeID, oMailDoc.GetLicenseCounterFromXDoc(nVolumeID, oMailDoc.XDocInfo.XDocument))
                Next
                oMailDoc.SetLicenseCounted(208, oMailDoc.GetLicenseCounterFromXDoc(208, oMailDoc.XDocInfo.XDocument))
                oMailDoc.XDocInfo.UnloadDocument()
            End If

        End If

        ''Pagesets of documents may be rearranged during validation and we don't want to save this to xdoc unless
        ''the document is explicitly marked invalid at the end of validation.
        If m_ModuleType = eModuleType.ModuleTypeValidation AndAlso CType(oMailDoc.XDocInfo, CscXDocInfo).Valid <> oMailDoc.IsValid Then
            Try
                If CType(oMailDoc.XDocInfo, CscXDocInfo).Valid Then
                    'If the document is valid we have to mark it invalid (to commit possible changes) and then restore
                    'validation state of mailroom document
                    Dim oXDocument As CscXDocument = CType(oXDocInfo, CscXDocInfo).XDocument
                    oXDocument.Valid = False
                    oXDocument.Save()
                    CType(oMailDoc.XDocInfo, CscXDocInfo).UnloadDocument()
                End If
                If oMailDoc.IsValid Then
                    oMailDoc.IsValid = False
                End If
            Catch ex As Exception
                RaiseEvent Log([Global].ErrorTypes.LogFileOnly, "MapDocument", ex.Message)
            End Try
        End If

        CopyDocumentFieldsToXValues(oMailDoc, oXDocInfo)
        oMailDoc.CopyFormTypeToXValue(oXDocInfo)
        CopyDocumentCSSToXValues(oMailDoc, oXDocInfo)
        AddRejectionStateToXValues(oMailDoc, oXDocInfo)
    End Sub

    ''' <summary>
    ''' Reuses or creates the XDoc for a document, appends it to the parent folder's DocInfos, fills
    ''' its XValues and license counters, marks changed documents for validation or review, saves
    ''' it, and unloads it.
    ''' </summary>
    Private Sub InitDocument(ByVal oMailDoc As MailroomDocument, ByVal oParentXFolder As CscXFolder)
        Dim bXDocOK As Boolean
        Dim oXDoc As CscXDocument = Nothing
        Dim oDocInfo As CscXDocInfo
        Dim sXDocFilename As String
        Dim sOllInfoFilename As String

        ' Checks the XDoc file at the default filename; oXDoc may still come back loaded even when
        ' the check fails.
        bXDocOK = oMailDoc.CheckXDocConsistency(oMailDoc.DefaultXDocFilename, oXDoc)

        If bXDocOK = False Then
            ' A module server always builds a new XDoc; validation, document review and KB modules
            ' reuse the returned XDoc when there is one (KB logs a mismatch warning) and otherwise
            ' create a new one (KB logs that too).
            If m_bIsModuleServer Then
                oXDoc = oMailDoc.CreateXDoc(oMailDoc.DefaultXDocFilename, False)
            Else

                If _
                    m_ModuleType = eModuleType.ModuleTypeValidation Or _
                    m_ModuleType = eModuleType.ModuleTypeDocumentReview Or _
                    m_ModuleType = eModuleType.ModuleTypeKBModule Then

                    If oXDoc Is Nothing Then
                        If m_ModuleType = eModuleType.ModuleTypeKBModule Then
                            InternalLog([Global].ErrorTypes.ShowAndLog, _
                                        System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        String.Format( _
                                            My.Resources.clsMailroomBatch_lng.Error_NewEmptyXDocCreatedDueToBatchStructureChanges, _
                                            oMailDoc.DefaultXDocFilename))
                        End If
                        oXDoc = oMailDoc.CreateXDoc(oMailDoc.DefaultXDocFilename, False)
                    Else


                        If m_ModuleType = eModuleType.ModuleTypeKBModule Then
                            InternalLog([Global].ErrorTypes.ShowAndLog, _
                                        System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        String.Format( _
                                            My.Resources.clsMailroomBatch_lng.Error_KCDocumentDoesntMatchXDocDueToBatchStructureChanges, _
                                            oMailDoc.DefaultXDocFilename, m_IOEMBase.ProductName))
                        End If
                    End If

                End If

            End If

            ' Fallback for every other module type, so oXDoc is never Nothing after this point.
            If oXDoc Is Nothing Then
                oXDoc = oMailDoc.CreateXDoc(oMailDoc.DefaultXDocFilename, False)
            End If

            sXDocFilename = oXDoc.FileName
            sOllInfoFilename = GetOllInfoFilenameFromXDocFilename(sXDocFilename)

            ' After a structure change, an online-learning info file belonging to this XDoc is
            ' deleted and a warning is logged.
            If sOllInfoFilename IsNot String.Empty Then
                If File.Exists(sOllInfoFilename) Then
                    HAFileOperations.HA_DeleteFile(sOllInfoFilename)
                    InternalLog([Global].ErrorTypes.LogFileOnly, _
                                System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                String.Format( _
                                    My.Resources.clsMailroomBatch_lng.Warning_DocumentStructureChangedForOnlineLearning, oXDoc.FileName))
                End If
            End If
        End If

        ' The stored document GUID is dropped before the XDoc is added; InitXDocInfo then receives
        ' an empty old GUID.
        If oXDoc.XValues.ItemExists("__DOCGUID") Then
            oXDoc.XValues.Delete("__DOCGUID")
        End If


        oParentXFolder.DocInfos.AddByXDoc(oXDoc)
        ' AddByXDoc appends, so the last index holds the doc info just added.
        oDocInfo = oParentXFolder.DocInfos.ItemByIndex(oParentXFolder.DocInfos.Count - 1)
        oMailDoc.InitXDocInfo(oDocInfo, "")

        CopyDocumentFieldsToXValues(oMailDoc, oDocInfo)

        oMailDoc.CopyFormTypeToXValue(oDocInfo)

        CopyDocumentCSSToXValues(oMailDoc, oDocInfo)
        AddRejectionStateToXValues(oMailDoc, oDocInfo)
        ' Trigger license counting in SP1 and SP2 compatibility mode. In other modes it will not cause harm.
        For nVolumeIDIndex As Integer = 0 To KCVolumeIDs.Count - 1
            oMailDoc.SetLicenseCounted(KCVolumeIDs(nVolumeIDIndex), oMailDoc.GetLicenseCounterFromXDoc(KCVolumeIDs(nVolumeIDIndex), oMailDoc.XDocInfo.XDocument))
        Next
        oMailDoc.SetLicenseCounted(208, oMailDoc.GetLicenseCounterFromXDoc(208, oMailDoc.XDocInfo.XDocument))

        oMailDoc.SetDisplayText(Nothing)

        ' In validation, a document whose structure changed is marked invalid with the change
        ' description; in document review it is marked as failed instead.
        If m_ModuleType = eModuleType.ModuleTypeValidation Then
            If oMailDoc.DocChangeState <> MailroomDocument.eDocChangeState.NotModified Then
                oMailDoc.XDocInfo.MarkDocumentAsInvalid(oMailDoc.DocChangeStateString)
            End If
        End If


        If m_ModuleType = eModuleType.ModuleTypeDocumentReview Then
            If oMailDoc.DocChangeState <> MailroomDocument.eDocChangeState.NotModified Then
                oMailDoc.XDocInfo.DocumentReview.MarkDocumentAsFailed(oMailDoc.DocChangeStateString, False)
            End If
        End If

        ' Saved to the default filename and then unloaded, so each document is only held in memory
        ' while it is initialized.
        HAFileOperations.HA_SaveXDocToFile(oDocInfo, oMailDoc.DefaultXDocFilename)

        oMailDoc.XDocInfo.UnloadDocument()
    End Sub

    ''' <summary>
    ''' Sums pages over non-deleted documents only; an empty batch or one with every document
    ''' deleted returns 0.
    ''' </summary>
    Public Function GetTotalPageCount() As Integer
        Dim oACDoc As MailroomDocument

        Dim nPageCount As Integer = 0
        For nIndex As Integer = 1 To Me.TotalACDocumentCount
            oACDoc = CType(Me.GetIndexedACDocument(nIndex), MailroomDocument)
            If oACDoc.IsDeleted = False Then
                nPageCount += oACDoc.PageCount
            End If
        Next
        Return nPageCount
    End Function

    ''' <summary>
    ''' Searches the batch's loose pages by image filename, ignoring case through ToLower, and
    ''' returns the first match or Nothing.
    ''' </summary>
    Public Function GetLoosePageByImageFilename(ByVal sImageFilename As String) As MailroomPage
        Dim oPage As MailroomPage = Nothing

        For nIndex As Integer = 1 To Me.ACPageCount
            oPage = CType(Me.ACPage(nIndex), MailroomPage)
            If oPage.ImageFilename.ToLower() = sImageFilename.ToLower() Then
                Return oPage
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first non-deleted document with a page whose image filename matches, ignoring
    ''' case; nPageIndex is that page's 1-based position, or -1 when Nothing is returned.
    ''' </summary>
    Public Function GetMailDocByImageFilename(ByVal sImageFilename As String, _
                                               ByRef nPageIndex As Integer) As MailroomDocument
        Dim oACDoc As MailroomDocument = Nothing

        For nIndex As Integer = 1 To Me.TotalACDocumentCount
            oACDoc = CType(Me.GetIndexedACDocument(nIndex), MailroomDocument)
            If oACDoc.IsDeleted = False Then
                For nPageCount As Integer = 1 To oACDoc.PageCount
                    If oACDoc.Page(nPageCount).ImageFilename.ToLower() = _
                        sImageFilename.ToLower() Then
                        nPageIndex = nPageCount
                        Return oACDoc
                    End If
                Next
            End If
        Next

        nPageIndex = -1
        Return Nothing
    End Function


    Public ReadOnly Property DocumentToSkipCount() As Integer
        Get
            Return m_DocumentToSkipCount
        End Get
    End Property

    ''' <summary>
    ''' Adds every non-deleted document to the list, including skipped ones, so the return value
    ''' counts non-deleted documents, not documents to process. Skip rules are checked in order:
    ''' rejected content in a resolved partial release, then a non-empty but unmapped form type,
    ''' then no remaining work.
    ''' </summary>
    Private Function CreateDocumentListToProcess(ByVal bResetAll As Boolean) As Integer
        Dim oACDoc As MailroomDocument

        If Me.m_oDocsToProcess IsNot Nothing Then
            Me.m_oDocsToProcess.Clear()
        Else
            Me.m_oDocsToProcess = New List(Of MailroomDocument)
        End If
        m_DocumentToSkipCount = 0
        For nIndex As Integer = 1 To Me.TotalACDocumentCount
            oACDoc = Nothing
            oACDoc = CType(Me.GetIndexedACDocument(nIndex), MailroomDocument)
            If oACDoc.IsDeleted = False Then
                If Me.PartialBatchReleaseResolved And _
                (oACDoc.HasRejectedPages Or oACDoc.IsRejected) Then
                    oACDoc.ToProcess = False
                    m_DocumentToSkipCount += 1
                Else
                    ' Check FormType
                    If oACDoc.FormTypeName.Length > 0 And _
                       Me.BatchMapping.IsFormTypeMapped(oACDoc.FormTypeName) = False Then
                        ' FormType unmapped, ignore document
                        oACDoc.ToProcess = False
                        m_DocumentToSkipCount += 1
                    Else
                        ' Was doc created during this batch? 
                        ' Then we classify and extract. 
                        ' This handles also the cases 
                        ' where the batch is started with a module where these flags are maybe not set
                        If oACDoc.IsCreated Or bResetAll Then
                            oACDoc.IsExtracted = False
                            oACDoc.IsClassified = False
                        End If

                        ' Server1 classifies anything not yet classified and extracts only if
                        ' FirstServerDoesExtraction; Server2 never classifies and extracts
                        ' anything not yet extracted. Other module types keep their existing
                        ' flags.
                        If m_ModuleType = eModuleType.ModuleTypeServer1 Then
                            oACDoc.doClassification = Not oACDoc.IsClassified

                            If FirstServerDoesExtraction Then
                                oACDoc.doExtraction = Not oACDoc.IsExtracted
                            Else
                                oACDoc.doExtraction = False
                            End If
                        ElseIf m_ModuleType = eModuleType.ModuleTypeServer2 Then
                            oACDoc.doClassification = False
                            oACDoc.doExtraction = Not oACDoc.IsExtracted
                        End If

                        ' Validation follows extraction. Server2 with IsExtracted True leaves all
                        ' three flags False, so the document is skipped and counted.
                        oACDoc.doValidation = oACDoc.doExtraction
                        If oACDoc.doExtraction Or oACDoc.doClassification Or oACDoc.doValidation Then
                            oACDoc.ToProcess = True

                        Else
                            oACDoc.ToProcess = False
                            m_DocumentToSkipCount = m_DocumentToSkipCount + 1
                        End If
                    End If
                End If
                m_oDocsToProcess.Add(oACDoc)

            End If
        Next
        Return m_oDocsToProcess.Count
    End Function
    Public ReadOnly Property CascadeProject() As CscProject
        Get
            Return m_Project
        End Get
    End Property

    Public Sub InitProject(ByVal oProject As CscProject)
        Dim oDictionary As SortedList(Of String, String)
        Dim sModuleID As String


        Me.m_Project = oProject
        ' The batch mapping is initialized from the new project before module names are resolved.
        Me.m_oACBatchMapping.InitializeMapping(oProject, True)

        oDictionary = GetPredefinedModuleIDs()

        Me.m_sModuleIDs = New SortedList(Of String, String)

        ' Module indices are 0-based; SortedList.Add throws on a duplicate key, so each batch
        ' module ID must occur only once.
        For nIndex As Integer = 0 To MyBase.GetBatchModuleCount - 1
            sModuleID = MyBase.GetBatchModule(nIndex).ModuleID
            If oDictionary.ContainsKey(sModuleID) Then
                Me.m_sModuleIDs.Add(sModuleID, oDictionary.Item(sModuleID))
            Else
                Me.m_sModuleIDs.Add(sModuleID, sModuleID)
            End If
        Next

    End Sub

    Public ReadOnly Property CopyProject() As Boolean
        Get
            Return m_oACBatchMapping.CSS_CopyProject
        End Get
    End Property

    Public ReadOnly Property SupportHighAvailability() As Boolean
        Get
            Return Me.m_bHighAvailability
        End Get
    End Property

    Public ReadOnly Property SupportACIS() As Boolean
        Get
            Return (Me.m_oACBatchMapping.CSS_SupportACIS)
        End Get
    End Property

    Public ReadOnly Property UseUTF7Encoding() As Boolean
        Get
            Return Me.m_bUseUTF7EncodingForCSS
        End Get
    End Property

    Public ReadOnly Property ProjectPath() As String
        Get
            Dim sFolder As String
            ' For capture versions other than ACCapture, a published folder that does not exist is
            ' replaced by an empty string before the default indexer is applied.
            sFolder = Me.CustomPublishedDataFolder("LCI.Mailroom")
            If Me.BatchMapping.GetPublishCaptureVersion() <> Galtarix.AC7.BatchDef.AscentInfo.eCaptureVersion.ACCapture Then
                If Not IO.Directory.Exists(sFolder) Then
                    sFolder = "" ' Not published? Use AC folder
                End If
            End If

            Return Me(sFolder)
        End Get
    End Property

End Class
