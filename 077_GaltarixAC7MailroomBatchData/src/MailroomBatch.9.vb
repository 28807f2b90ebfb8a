' Splits mailroom documents at pages flagged for splitting, computes per-volume license counter
' changes, writes and checks batch flag files, validates which electronic-document mixes a batch
' may hold, and moves documents between batches. SeparateDocuments drives the split: it reloads
' each document's XDoc, adds up counter differences, and calls SeparateDoc once per page range.
' SeparateDoc saves a new XDoc for the range and copies its page images, then SeparateDocMovePages
' moves the page elements into a new document. Documents left without pages are deleted
' afterwards, and a flag file is written. The nested KCBatch wrapper sends batch calls to
' whichever of three batch object types its version value selects.
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms
Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Kf = Galtarix.AC7.Mailroom.Common

Partial Public Class MailroomBatch
    Inherits ACBatch

    ''' <summary>
    ''' Holds exactly one of three batch references, chosen by m_CurrentKCVersion. Each member
    ''' switches on that value, so callers never test the version themselves.
    ''' </summary>
    Private Class KCBatch
        ''' <summary>
        ''' Decides which of the three fields below is filled; the other two stay Nothing for the
        ''' life of the wrapper.
        ''' </summary>
        Private m_CurrentKCVersion As KCVersion
        Private m_oKCBatch As ACDB.Batch = Nothing
        Private m_oKC9Batch As ACDB_9.Batch = Nothing
        Private m_oKC9SP2Batch As ACDB_9SP2.Batch = Nothing

        ''' <summary>
        ''' The passed object must really be of the type that matches CurrentKCVersion, otherwise
        ''' the CType conversion throws. With KC8_OrOlder the object is stored without a cast.
        ''' </summary>
        Public Sub New(ByVal ACDBBatch As ACDB.Batch, ByVal CurrentKCVersion As KCVersion)
            m_CurrentKCVersion = CurrentKCVersion
            Select Case m_CurrentKCVersion
                Case KCVersion.KC9SP2_OrNewer
                    m_oKC9SP2Batch = CType(ACDBBatch, ACDB_9SP2.Batch)
                Case KCVersion.KC9
                    m_oKC9Batch = CType(ACDBBatch, ACDB_9.Batch)
                Case Else
                    m_oKCBatch = ACDBBatch
            End Select
        End Sub

        ''' <summary>
        ''' Used by ChildBatchCreate to wrap a child returned by a version 9 batch, fixing the
        ''' version without a separate argument.
        ''' </summary>
        Public Sub New(ByVal ACDBBatch As ACDB_9.Batch)
            m_CurrentKCVersion = KCVersion.KC9
            m_oKC9Batch = ACDBBatch
        End Sub

        Public Sub New(ByVal ACDBBatch As ACDB_9SP2.Batch)
            m_CurrentKCVersion = KCVersion.KC9SP2_OrNewer
            m_oKC9SP2Batch = ACDBBatch
        End Sub

        ''' <summary>
        ''' Returns whichever field the constructor filled, so callers get a batch whatever version
        ''' was stored.
        ''' </summary>
        Public ReadOnly Property ACDBBatch As ACDB.Batch
            Get
                Select Case m_CurrentKCVersion
                    Case KCVersion.KC9SP2_OrNewer
                        Return m_oKC9SP2Batch
                    Case KCVersion.KC9
                        Return m_oKC9Batch
                    Case Else
                        Return m_oKCBatch
                End Select
            End Get

        End Property

        ''' <summary>
        ''' Forwards the close to the stored batch, passing the new state, target queue and error
        ''' details through unchanged.
        ''' </summary>
        Public Sub BatchClose(
               ByVal eNewState As ACDB.DorvolinDbState,
               ByVal eQueue As ACDB.DorvolinDbQueue,
               ByVal IErrorCode As Integer,
               ByVal strErrorCode As String)
            Select Case m_CurrentKCVersion
                Case KCVersion.KC9SP2_OrNewer
                    m_oKC9SP2Batch.BatchClose(eNewState, eQueue, IErrorCode, strErrorCode)

                Case KCVersion.KC9
                    m_oKC9Batch.BatchClose(eNewState, eQueue, IErrorCode, strErrorCode)

                Case Else
                    m_oKCBatch.BatchClose(eNewState, eQueue, IErrorCode, strErrorCode)
            End Select

        End Sub

        ''' <summary>
        ''' Only the two newer versions have a case here. With KC8_OrOlder the Select matches
        ''' nothing and the call returns without closing anything.
        ''' </summary>
        Public Sub BatchCloseWithModuleID(
               ByVal strModuleID As String,
               ByVal eNewState As ACDB.DorvolinDbState)
            Select Case m_CurrentKCVersion
                Case KCVersion.KC9SP2_OrNewer
                    m_oKC9SP2Batch.BatchCloseWithModuleID(strModuleID, eNewState)

                Case KCVersion.KC9
                    m_oKC9Batch.BatchCloseWithModuleID(strModuleID, eNewState)

            End Select

        End Sub

        ''' <summary>
        ''' Wraps the child in a new KCBatch through the typed overload, so the child keeps the
        ''' parent's version. Returns Nothing for KC8_OrOlder, so callers must test the result.
        ''' </summary>
        Public Function ChildBatchCreate(ByVal sBatchName As String) As KCBatch
            Select Case m_CurrentKCVersion
                Case KCVersion.KC9SP2_OrNewer
                    Return New KCBatch(m_oKC9SP2Batch.ChildBatchCreate(sBatchName))

                Case KCVersion.KC9
                    Return New KCBatch(m_oKC9Batch.ChildBatchCreate(sBatchName))

                Case Else
                    Return Nothing

            End Select

        End Function

        ''' <summary>
        ''' Only KC9SP2_OrNewer creates a child here; every other version falls through to Nothing.
        ''' </summary>
        Public Function ChildBatchCreateWithBatchClass(ByVal sBatchName As String, ByVal sBatchClassName As String) As KCBatch
            Select Case m_CurrentKCVersion
                Case KCVersion.KC9SP2_OrNewer
                    Return New KCBatch(m_oKC9SP2Batch.ChildBatchCreateWithBatchClass(sBatchClassName, sBatchName))
            End Select

            Return Nothing
        End Function

    End Class

    ''' <summary>
    ''' The ByRef parameters let a handler hand modified info, an error flag and a message back to
    ''' whoever raised the event.
    ''' </summary>
    Public Delegate Sub DelegateRaiseEventBatchCloseEventHandler(ByVal oMailroomBatch As MailroomBatch,
                                                                 ByVal CloseMode As CscBatchCloseMode,
                                                                 ByRef oModifiedInfo As Galtarix.Mailroom.Common.ModifiedInfo,
                                                                 ByRef bBatchError As Boolean,
                                                                 ByRef sErrorMessage As String)

    ''' <summary>
    ''' Chooses the branch in every KCBatch member; KC8_OrOlder always reaches the Case Else
    ''' branches.
    ''' </summary>
    Private Enum KCVersion As Integer
        KC8_OrOlder = 0
        KC9 = 1
        KC9SP2_OrNewer = 2
    End Enum

    Public Delegate Sub LogDebugEventHandler(ByVal eType As Kf.Global.ErrorTypes, ByVal strFunction As String, ByVal strError As String)
    Public Delegate Sub LogEventHandler(ByVal eType As Kf.Global.ErrorTypes, ByVal strFunction As String, ByVal strError As String)

    ''' <summary>
    ''' Passed to LoadXDoc for each document in SeparateDocuments.
    ''' </summary>
    Private m_bHighAvailability As Boolean

    ''' <summary>
    ''' Returns, for each volume ID, how much the license counters grew while the documents were
    ''' processed. Pages marked for splitting become new documents as a side effect.
    ''' </summary>
    Public Function SeparateDocuments() As Dictionary(Of Integer, Integer)
        Dim bVerify As Boolean = False ' verification off

        ' Every known volume ID starts at zero, so the result has an entry for each one even when
        ' separation is switched off.
        Dim NewVolumeCounts As New Dictionary(Of Integer, Integer)

        For Each key As Integer In KCVolumeIDs
            NewVolumeCounts(key) = 0
        Next

        ' With separation inactive, the zeroed counts are returned and no flag file is written.
        If Not m_Project.ActivateDocumentSeparation Then
            RaiseEvent LogDebugEvent(Kf.Global.ErrorTypes.Information, "SeparateDocs", "DocumentSeparation not activated")
            Return NewVolumeCounts
        End If

        ' The loop bound is fixed here, and TotalACDocumentCount is not read again while
        ' SeparateDoc adds documents.
        Dim iCountOfOrgIx As Integer = TotalACDocumentCount

        Dim i As Integer = 1 'FirstACDocumentIndex
        'Loop through all Documents
        While i <= iCountOfOrgIx
            Dim oMailDoc As MailroomDocument = Nothing
            Dim oXDoc As CscXDocument = Nothing

            oMailDoc = CType(GetIndexedACDocument(i), MailroomDocument)

            'If Document has no pages (e.g. Email) goto next
            If oMailDoc.PageCount = 0 Then
                ' Documents with no pages change no counters and are not split. The removal pass
                ' below still deletes them.
                GoTo nextDoc
            End If

            ' An XDoc that is already loaded is unloaded first, so LoadXDoc loads it afresh.
            Dim bLoadXDocOnOpen As Boolean = oMailDoc.XDocInfo.IsDocumentLoaded

            Dim bOpenOK As Boolean
            Dim strError As String = String.Empty
            If bLoadXDocOnOpen Then
                oMailDoc.XDocInfo.UnloadDocument()
            End If
            bOpenOK = oMailDoc.LoadXDoc(m_bHighAvailability, strError)
            If Not bOpenOK Then
                ' This throw sits before the Try below, so one failed load ends the whole method.
                ' The exception reaches the caller, and no flag file is written.
                Throw New Exception("SeparateDocuments: " + strError)
            End If

            'Some lpvalues may have changed during XDLComponents process
            'Therefore we need to reload them first
            'Relevant: lpvUniqueID,FilePath (e.g. reattach branches)
            oMailDoc.XDocInfo.ReloadXValuesFromXDoc()
            ' Must follow ReloadXValuesFromXDoc, so the CSS is restored from the values just
            ' reloaded.
            oMailDoc.RestoreDocumentCSSFromXValues(oMailDoc.XDocInfo)

            Galtarix.Mailroom.Common.HAFileOperations.HA_SaveRootXFolder(XRootFolder)

            Try
                Dim CXDoc As CscXDocument
                CXDoc = oMailDoc.XDocInfo.XDocument


                ' Volumes 209 and 210 measure growth against a baseline, the larger of their own
                ' before-value and volume 208's. Example: before 208=3 and 209=2, after 208=5 and
                ' 209=4. PDF difference is 5-3=2, EML difference is 4-max(2,3)=1, so 1 is added.
                ' If 209 were 3 afterwards, the EML difference would be 0, so the PDF difference 2
                ' is used instead.
                If KCVolumeIDs.Contains(209) Then
                    Dim licCounterOldBeforeSeparate As Integer = oMailDoc.GetLicenseCounted(208)
                    Dim licCounterNewBeforeSeparate As Integer = oMailDoc.GetLicenseCounted(209)
                    Dim licCounterNewAfterSeparate As Integer = oMailDoc.GetLicenseCounterFromXDoc(209, CXDoc)
                    Dim licCounterOldAfterSeparate As Integer = oMailDoc.GetLicenseCounterFromXDoc(208, CXDoc)
                    Dim iDifferenceBeforePDF As Integer = licCounterOldAfterSeparate - licCounterOldBeforeSeparate
                    Dim iDifferenceBeforeEML As Integer = licCounterNewAfterSeparate - Math.Max(licCounterNewBeforeSeparate, licCounterOldBeforeSeparate)
                    If KCVolumeIDs.Contains(210) Then
                        Dim licCounterAttachmentBeforeSeparate As Integer = oMailDoc.GetLicenseCounted(210)
                        Dim licCounterAttachmentAfterSeparate As Integer = oMailDoc.GetLicenseCounterFromXDoc(210, CXDoc)
                        Dim iDifferenceBeforeATT As Integer = licCounterAttachmentAfterSeparate - Math.Max(licCounterAttachmentBeforeSeparate, licCounterOldBeforeSeparate)
                        ' The 208 difference replaces the EML difference only when neither the EML
                        ' nor the attachment difference is positive.
                        If iDifferenceBeforeEML <= 0 And iDifferenceBeforeATT <= 0 Then
                            iDifferenceBeforeEML = iDifferenceBeforePDF
                        End If
                        ' Clamping to zero means a falling counter never lowers the totals for
                        ' these two volumes.
                        iDifferenceBeforeEML = Math.Max(0, iDifferenceBeforeEML)
                        iDifferenceBeforeATT = Math.Max(0, iDifferenceBeforeATT)
                        ' The Add branch covers a key that was not seeded at the start.
                        If NewVolumeCounts.ContainsKey(209) Then
                            NewVolumeCounts(209) += iDifferenceBeforeEML
                        Else
                            NewVolumeCounts.Add(209, iDifferenceBeforeEML)
                        End If
                        If NewVolumeCounts.ContainsKey(210) Then
                            NewVolumeCounts(210) += iDifferenceBeforeATT
                        Else
                            NewVolumeCounts.Add(210, iDifferenceBeforeATT)
                        End If
                    Else
                        If iDifferenceBeforeEML <= 0 Then
                            iDifferenceBeforeEML = iDifferenceBeforePDF
                        End If
                        iDifferenceBeforeEML = Math.Max(0, iDifferenceBeforeEML)
                        If NewVolumeCounts.ContainsKey(209) Then
                            NewVolumeCounts(209) += iDifferenceBeforeEML
                        Else
                            NewVolumeCounts.Add(209, iDifferenceBeforeEML)
                        End If
                    End If
                End If

                ' Every other volume adds its XDoc counter minus the counted value, with no
                ' clamping. Example: counted 4 and XDoc 6 adds 2; counted 6 and XDoc 4 subtracts
                ' 2.
                For Each volumeID As Integer In KCVolumeIDs
                    ' 209 and 210 were already handled above and must not be added a second time.
                    If volumeID = 209 Or volumeID = 210 Then
                        ' look before!!!
                    Else
                        If NewVolumeCounts.ContainsKey(volumeID) Then
                            NewVolumeCounts(volumeID) += oMailDoc.GetLicenseCounterFromXDoc(volumeID, CXDoc) - oMailDoc.GetLicenseCounted(volumeID)
                        Else
                            NewVolumeCounts(volumeID) = oMailDoc.GetLicenseCounterFromXDoc(volumeID, CXDoc) - oMailDoc.GetLicenseCounted(volumeID)
                        End If
                    End If
                Next
                Dim pageEnd As Integer
                pageEnd = 0

                ' ToSeparate is cleared only after every range has been split. If an exception
                ' occurs part way through, the flag stays set.
                If oMailDoc.ToSeparate = True Then
                    Dim j As Integer
                    ' XDoc pages are zero-based, and page 0 always opens the first range, so the
                    ' scan starts at 1. A split flag on page j closes the range at j-1. Example: 5
                    ' pages with flags on 2 and 4 give the ranges 0-1 and 2-3, and the final call
                    ' after the loop gives 4-4.
                    For j = 1 To CXDoc.CDoc.Pages.Count - 1
                        Dim oCDacPage As CscCDocPage
                        oCDacPage = CXDoc.CDoc.Pages.ItemByIndex(j)
                        If oCDacPage.SplitPage Then
                            SeparateDoc(oMailDoc, CXDoc, pageEnd, j - 1)
                            pageEnd = j
                        End If
                    Next
                    'Last page
                    SeparateDoc(oMailDoc, CXDoc, pageEnd, CXDoc.CDoc.Pages.Count - 1)
                    oMailDoc.ToSeparate = False
                End If

            Catch ex As Exception
                ' Errors in the counters or the split are logged, and the loop goes on with the
                ' next document. Counts already added for this document stay in the totals.
                RaiseEvent LogEvent(Kf.Global.ErrorTypes.Internal, "SeparateDocs", ex.Message)
            End Try

nextDoc:
            i += 1
        End While

        Dim oCXDoc As CscXDocument = Nothing

        'Remove documents that have no pages left
        i = TotalACDocumentCount
        ' Walking from the highest index down means a deletion can only affect indexes already
        ' checked.
        While i >= 1
            Dim oMailDoc As MailroomDocument = Nothing

            oMailDoc = CType(GetIndexedACDocument(i), MailroomDocument)

            ' This catches documents emptied by SeparateDocMovePages and documents that had no
            ' pages from the start.
            If oMailDoc.PageCount <= 0 Then
                oMailDoc.Delete()
            End If
            i = i - 1
        End While

        'Add BatchSeparated Flag
        SetBatchFlag("BatchSeparated.Flag")

        ' Reached only when separation is active; the flag file is written before the counts are
        ' returned.
        Return NewVolumeCounts
    End Function

    ''' <summary>
    ''' PageStart and PageEnd are zero-based page positions in the document, and Page is one-based,
    ''' hence the +1 below. The range is moved into a new document's loose pages.
    ''' </summary>
    Private Sub SeparateDocMovePages(ByVal oACDocument As ACDocument, ByVal PageStart As Integer, ByVal PageEnd As Integer)
        Try
            Dim oPageElement As DBLiteOpt.ACDataElement
            Dim oDataElement As DBLiteOpt.ACDataElement
            Dim oACPage As ACPage
            Dim oNewACDocument As ACDocument
            Dim oLooseFilesElement As DBLiteOpt.ACDataElement

            'Create a new (empty) Document
            oDataElement = CreateDocumentElement()

            'Get the Loose Page Collection of the empty Document
            oLooseFilesElement = oDataElement.FindChildElementByName(strLOOSEPAGES)

            Dim i As Integer
            'Move Pages of origADoc to the new Document (Mail) = Loose Files
            ' MDS 7588 - use PageEnd instead of oACDocument.PageCount -1
            For i = PageEnd To PageStart Step -1
                oACPage = oACDocument.Page(i + 1)
                oPageElement = oACPage.DataElement
                oPageElement.MoveToFront(oLooseFilesElement)
                oACDocument.RemovePageFromList(oACPage)
            Next i

            ' Adds the filled element to the source document's folder as a new document.
            oNewACDocument = AddDocumentElement(oDataElement, oACDocument.ParentFolder, -1)

        Catch ex As Exception
            ' Errors are logged, not rethrown, so SeparateDoc and the outer loop carry on.
            RaiseEvent LogEvent(Kf.Global.ErrorTypes.Internal, "SeparateDocMovePages", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Turns one XDoc page range into its own XDoc file beside the range's first image, then moves
    ''' the matching pages out of the source document.
    ''' </summary>
    Private Sub SeparateDoc(ByVal oMailroomDocOrg As MailroomDocument,
             ByVal XDocOrig As CscXDocument,
             ByVal PageStart As Integer, ByVal PageEnd As Integer)

        Dim sNewXDocFilename As String
        Dim oCXDoc As CscXDocument
        Dim strImgFilename As String
        Dim strPath As String
        Dim strFileName As String
        Dim strTargetFilename As String
        Dim oFileInfo As FileInfo
        Dim oACPage As ACPage

        Try
            'Copy pages from original Doc to new doc
            oCXDoc = New CscXDocumentClass
            ' Copies PageEnd-PageStart+1 pages; for example, range 2-3 copies two pages starting
            ' at 2.
            oCXDoc.CopyPages(XDocOrig, PageStart, PageEnd - PageStart + 1)


            'Depending if other Documents exist on the same image (frontside/backside page)
            'Adjust the PageCounter to be a valid page index for index page object
            PageStart = PageStart - XDocOrig.CDoc.Pages.Count + oMailroomDocOrg.PageCount
            ' Maps XDoc page positions to positions in the mailroom document, whose page count can
            ' be lower. Example: an XDoc with 5 pages and a document with 3 pages maps XDoc range
            ' 2-3 to 0-1.
            PageEnd = PageEnd - XDocOrig.CDoc.Pages.Count + oMailroomDocOrg.PageCount

            Dim j As Integer

            'first page
            oACPage = oMailroomDocOrg.Page(PageStart + 1)
            strImgFilename = oACPage.ImageFilename
            ' The XDoc name is the first image's path with its last three characters replaced by
            ' "xdc", so the file sits in that image's folder.
            sNewXDocFilename = GetXDocFilename(strImgFilename)

            oFileInfo = New FileInfo(sNewXDocFilename)
            strTargetFilename = oFileInfo.DirectoryName

            ' The first page's image already lives in the target folder. Only the pages after it
            ' are copied there, and an existing file of the same name is left alone. Example:
            ' range 0-2 visits Page(2) and Page(3).
            For j = PageStart + 2 To PageEnd + 1
                oACPage = oMailroomDocOrg.Page(j)
                strImgFilename = oACPage.ImageFilename
                oFileInfo = New FileInfo(strImgFilename)
                strPath = oFileInfo.DirectoryName

                strFileName = oFileInfo.Name
                ' MDS 7588 - check if file exists first
                If Not File.Exists(strTargetFilename & "\" & strFileName) Then
                    File.Copy(strImgFilename, strTargetFilename & "\" & strFileName)
                End If

            Next j

            'set new filenames for separated document
            If Right(sNewXDocFilename, 5) = "t.xdc" Then
                ' Drops the "t" that GetBitonalFilename inserts, for example "img0001t.xdc"
                ' becomes "img0001.xdc".
                sNewXDocFilename = Left(sNewXDocFilename, sNewXDocFilename.Length - 5) + ".xdc"
            End If

            oCXDoc.FileName = sNewXDocFilename

            ' MDS 7641
            oCXDoc.Save()

            ' Pages move only after the save has succeeded; any earlier exception skips the move
            ' and leaves the pages where they were.
            SeparateDocMovePages(oMailroomDocOrg, PageStart, PageEnd)
        Catch ex As Exception
            RaiseEvent LogEvent(Kf.Global.ErrorTypes.Internal, "SeparateDoc", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps m_listVolumeIDs free of duplicates.
    ''' </summary>
    Private Sub AddVolumeID(ByVal ID As Integer)
        If Not m_listVolumeIDs.Contains(ID) Then

            m_listVolumeIDs.Add(ID)
        End If
    End Sub

    ''' <summary>
    ''' Left-pads the name with zeros to eight characters, for example "1A3F" becomes "00001A3F".
    ''' </summary>
    Private Function JustifyFile(ByVal strFileName As String) As String
        Dim iFileLen As Integer
        Dim iJustLen As Integer = 8
        Dim strJustFile As String

        iFileLen = Len(strFileName)

        strJustFile = Left("00000000", iJustLen - iFileLen) & strFileName

        Return strJustFile
    End Function

#Region "Flag Section"


    ''' <summary>
    ''' Looks for the flag in ImageDirectory, in a folder named by the zero-padded hex
    ''' ExternalBatchID. The Hex call sits outside the Try; only the path building and existence
    ''' check fall back to False on error.
    ''' </summary>
    Public Function GetBatchFlag(ByVal Flagname As String) As Boolean
        Dim strExternalBatchID As String
        strExternalBatchID = Hex(BatchElement.AttributeValue("ExternalBatchID"))

        Try
            Flagname = ImageDirectory & "\" + JustifyFile(strExternalBatchID) & "\" & Flagname
            Return File.Exists(Flagname)
        Catch ex As Exception
            Return False
        End Try
    End Function
    'Set Batch Flag
    Public Sub SetBatchFlag(ByVal Flagname As String)
        ' Creates an empty file at the same path GetBatchFlag checks, and Close releases the
        ' handle at once. Any error is ignored, so a failed write is silent.
        Dim strExternalBatchID As String
        strExternalBatchID = Hex(BatchElement.AttributeValue("ExternalBatchID"))

        Try
            Flagname = ImageDirectory & "\" + JustifyFile(strExternalBatchID) & "\" & Flagname
            HA_CreateTextFile(Flagname).Close()
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' SortedList.Add throws on a duplicate key. The loop therefore starts at 2, after the
    ''' unnumbered validation entry. With ValidationInstances set to 3 it adds the "2" and "3"
    ''' variants, and with a value of 1 or less it adds none.
    ''' </summary>
    Private Function GetPredefinedModuleIDs() As SortedList(Of String, String)
        Dim PredefinedModuleIDs As New SortedList(Of String, String)

        PredefinedModuleIDs.Add("LCI.Mailroom", "KTM.Server")
        PredefinedModuleIDs.Add("LCI.MailroomInst2", "KTM.Server2")
        'The ModuleID for DocumentReview must NOT be "Galtarix.DocumentReview"
        'This will cause the transactions to be visibile in the Transaction Log.
        PredefinedModuleIDs.Add("Galtarix.DocumentReview", "KTM.DocumentReview")
        'The ModuleID for Correction must NOT be "Galtarix.Correction"
        'This will cause the transactions to be visibile in the Transaction Log.
        PredefinedModuleIDs.Add("Galtarix.Correction", "KTM.Correction")

        PredefinedModuleIDs.Add("LCI.Validation", "KTM.Validation")

        For i As Integer = 2 To m_Project.ValidationInstances
            PredefinedModuleIDs.Add(("LCI.Validation" & i), ("KTM.Validation" & i))

        Next

        PredefinedModuleIDs.Add("LCI.KBModule", "KTM.KBLearningServer")
        PredefinedModuleIDs.Add("Galtarix.Verification", "KTM.Verification")
        PredefinedModuleIDs.Add("scan.exe", "KC.Scan")
        PredefinedModuleIDs.Add("release.exe", "KC.Export")
        PredefinedModuleIDs.Add("fp.exe", "KC.Recognition")
        PredefinedModuleIDs.Add("index.exe", "KC.Validation")
        PredefinedModuleIDs.Add("kfxpdf.exe", "KC.PDF")
        PredefinedModuleIDs.Add("ocr.exe", "KC.OCR")
        PredefinedModuleIDs.Add("qc.exe", "KC.QC")
        PredefinedModuleIDs.Add("verify.exe", "KC.Verification")

        Return PredefinedModuleIDs
    End Function

    ''' <summary>
    ''' Loads the document's XDoc into memory, then deletes its file and removes the document,
    ''' returning the in-memory copy for the caller to save elsewhere. A failed delete or remove is
    ''' rethrown as a new exception carrying only the message.
    ''' </summary>
    Private Function InternalLoadAndDeleteXDoc(ByVal oMailDoc As MailroomDocument) As CscXDocument
        Dim oOrgXDocInfo As CscXDocInfo
        Dim oXDocument As CscXDocument = Nothing

        oOrgXDocInfo = oMailDoc.XDocInfo
        oXDocument = Galtarix.Mailroom.Common.HAFileOperations.HA_LoadXDocFromXDocInfo(oOrgXDocInfo)

        If oXDocument Is Nothing Then
            Throw New Exception(String.Format(My.Resources.clsMailroomBatch_lng.Msg_Err_FailedLoadingXDocument, oOrgXDocInfo.FileName))
        End If

        Try
            Galtarix.Mailroom.Common.HAFileOperations.HA_DeleteFile(oXDocument.FileName)

            oMailDoc.Remove()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Return oXDocument
    End Function

    ''' <summary>
    ''' Rebuilds a mailroom document around the moved element. Each XDoc source file name is pointed
    ''' at the matching page's current image. XDoc pages are zero-based, hence i-1. The XDoc is then
    ''' saved under the document's default name.
    ''' </summary>
    Private Sub InternalRepairAndSaveXDoc(ByVal oNewXDocument As CscXDocument,
                                          ByVal oMovedDocument As DBLiteOpt.ACDataElement,
                                          ByVal oNewMailroomBatch As MailroomBatch,
                                          ByVal sOldXDocFilename As String,
                                          ByVal oNewXDocInfo As CscXDocInfo)
        Dim oNewMailroomDocument As New MailroomDocument(oMovedDocument, -1, Nothing, oNewMailroomBatch)
        Dim i As Integer
        'correct file path in image source files
        For i = 1 To oNewMailroomDocument.PageCount
            Dim iSourcefileIndex As Integer
            Dim strOldXDocImageFilename As String
            Dim strNewXDocImageFilename As String = String.Empty
            Dim oMailPage As MailroomPage
            oMailPage = CType(oNewMailroomDocument.Page(i), MailroomPage)
            strOldXDocImageFilename = oMailPage.ImageFilename

            iSourcefileIndex = oNewXDocument.CDoc.Pages.ItemByIndex(i - 1).IndexOfSourceFile
            oNewXDocument.CDoc.SourceFiles.ItemByIndex(iSourcefileIndex).FileName = strOldXDocImageFilename
        Next

        oNewXDocument.FileName = oNewMailroomDocument.DefaultXDocFilename

        ' Saved before ReplaceXDoc, so the XDocInfo is handed an XDoc that is already on disk. The
        ' images are unloaded only afterwards.
        Galtarix.Mailroom.Common.HAFileOperations.HA_SaveXDocToFile(oNewXDocument)

        oNewXDocInfo.ReplaceXDoc(oNewXDocument)
        oNewXDocument.CDoc.UnloadImages()

        'check if XDocInfo.oll exists and correct pathinfo - MDS7605
        Dim sOldOLLFilename As String
        Dim sNewOLLFilename As String
        sOldOLLFilename = Galtarix.Mailroom.NewSamples.Main.GetOllInfoFilenameFromXDocFilename(sOldXDocFilename)
        ' When a related OLL file name is found for the old XDoc, that file is moved to a name
        ' derived from the new XDoc path.
        If sOldOLLFilename IsNot String.Empty Then
            sNewOLLFilename = Galtarix.Mailroom.NewSamples.Main.GetNewOllInfoFilenameFromXDocFilename(oNewMailroomDocument.DefaultXDocFilename, sOldOLLFilename)

            Galtarix.Mailroom.Common.HAFileOperations.HA_MoveFile(sOldOLLFilename, sNewOLLFilename)
        End If

    End Sub

    ' MDS7727 is mailroon document an edoc  - for dailogs
    Private Function IsDocument_eDoc(ByVal oDocumentElement As DBLiteOpt.ACDataElement) As Boolean

        ' Judged from the first loose page alone; the element collection is one-based, hence
        ' Item(1). A document without loose pages counts as not electronic.
        Dim oPagesElement As DBLiteOpt.ACDataElement
        Dim oLooseFilesCollection As DBLiteOpt.ACDataElementCollection

        oPagesElement = oDocumentElement.FindChildElementByName(strLOOSEPAGES)
        oLooseFilesCollection = oPagesElement.FindChildElementsByName(strLOOSEPAGE)

        If oLooseFilesCollection IsNot Nothing AndAlso oLooseFilesCollection.Count > 0 Then

            'check first page
            Dim oPageElement As DBLiteOpt.ACDataElement
            oPageElement = oLooseFilesCollection.Item(1)

            Return IsPage_eDoc(oPageElement)

        End If

        Return False

    End Function

    ''' <summary>
    ''' Any non-empty extension other than "tif", case-insensitive, marks an electronic page, for
    ''' example "PDF" gives True and "TIF" gives False. A missing extension gives False.
    ''' </summary>
    Private Function IsPage_eDoc(ByVal oPageElement As DBLiteOpt.ACDataElement) As Boolean
        Dim strExtension As String

        strExtension = oPageElement.AttributeValue("Extension")

        If Len(strExtension) > 0 Then
            Return strExtension.ToLower <> "tif"
        End If

        Return False

    End Function

    ''' <summary>
    ''' Inserts "t" before the last four characters, for example "scan.tif" becomes "scant.tif".
    ''' </summary>
    Public Shared Function GetBitonalFilename(Filename As String) As String
        Return Left(Filename, Len(Filename) - 4) + "t" + Right(Filename, 4)
    End Function

    ''' <summary>
    ''' Replaces the last three characters, for example "page1.tif" becomes "page1.xdc".
    ''' </summary>
    Public Shared Function GetXDocFilename(Filename As String) As String
        Return Filename.Remove(Filename.Length - 3, 3) & "xdc"
    End Function

    ' return the previous queue (import, export)
    Public ReadOnly Property PreviousQueue() As String
        Get
            Return GetPreviousQueue()
        End Get
    End Property

    ''' <summary>
    ''' Checks every document and does not stop at the first problem. Each failing document is
    ''' rejected, and ErrorMessage keeps the last message set. The result is False when anything was
    ''' rejected.
    ''' </summary>
    Public Function Check_eDocuments(ByRef ErrorMessage As String) As Boolean
        ' Check if batch contains only TIF or PDF files
        ' Invalid batches contain both type of edocs
        ' or at least one is not a PDF in TIF
        ' or more than one PDF


        Dim bRet As Boolean
        bRet = True


        For i As Integer = TotalACDocumentCount To 1 Step -1

            ' Reset for each document, so a PDF and a TIF only clash when they are in the same
            ' document.
            Dim bHasTif, bHasPdf As Boolean
            bHasTif = False
            bHasPdf = False


            Dim oMailDoc As MailroomDocument
            oMailDoc = CType(GetIndexedACDocument(i), MailroomDocument)

            For iPage As Integer = 1 To oMailDoc.PageCount
                If oMailDoc.Page(iPage).IsEDocument Then

                    If oMailDoc.Page(iPage).OriginalImageFilename.ToUpper.EndsWith(".PDF") Then
                        bHasPdf = True

                        ' A PDF in a multi-page document is rejected, but the page loop goes on,
                        ' so the same document can be rejected again. Example: a PDF on page 1 and
                        ' an image on page 2 are rejected first for page count, then for the mix.
                        If oMailDoc.PageCount > 1 Then

                            ErrorMessage = My.Resources.clsMailroomBatch_lng.Error_Invalid_PDFeDoc
                            oMailDoc.Reject(ErrorMessage)
                            bRet = False
                        End If

                        If bHasTif Then
                            ErrorMessage = My.Resources.clsMailroomBatch_lng.Error_Mixed_PDF_TIFF
                            oMailDoc.Reject(ErrorMessage)
                            bRet = False
                            Exit For
                        End If

                    Else
                        ErrorMessage = My.Resources.clsMailroomBatch_lng.Error_Unsupported_eDoc
                        oMailDoc.Reject(ErrorMessage)
                        bRet = False
                        Exit For
                    End If

                Else
                    bHasTif = True
                    If bHasPdf Then
                        ErrorMessage = My.Resources.clsMailroomBatch_lng.Error_Mixed_PDF_TIFF
                        oMailDoc.Reject(ErrorMessage)
                        bRet = False
                        Exit For
                    End If
                End If
            Next


        Next

        ' Loose pages outside any document are checked on their own: any electronic page not
        ' ending in ".PDF" is rejected.
        For i As Integer = ACPageCount To 1 Step -1
            Dim oACMailPage As MailroomPage = CType(ACPage(i), MailroomPage)

            If oACMailPage.IsEDocument And Not oACMailPage.OriginalImageFilename.ToUpper.EndsWith(".PDF") Then
                ErrorMessage = My.Resources.clsMailroomBatch_lng.Error_Unsupported_eDoc
                oACMailPage.Reject(ErrorMessage)
                bRet = False
            End If
        Next

        Return bRet

    End Function


    ''' <summary>
    ''' Stops at the first offending document and returns False. A document with a read-only page
    ''' structure must have exactly one page, and that page must be electronic. Any other document
    ''' must have no electronic page. A batch with no documents returns True.
    ''' </summary>
    Public Function Check_TIF_PDF_Replaces(ByVal productName As String,
                                           ByRef sErrorMessage As String) As Boolean

        ' Both texts are formatted once with the product name and used for every rejection.
        Dim sRejNote As String = String.Format(My.Resources.clsMailroomBatch_lng.Rej_note_InvalidReplacement, productName)
        Dim sMessage As String = String.Format(My.Resources.clsMailroomBatch_lng.Msg_Err_InvalidReplacement, productName)

        For i As Integer = TotalACDocumentCount To 1 Step -1

            Dim oMailDoc As MailroomDocument = CType(GetIndexedACDocument(i), MailroomDocument)

            If oMailDoc.XDocInfo.IsPageStructureReadOnly Then
                ' edoc

                If oMailDoc.PageCount > 1 Then
                    oMailDoc.Reject(sRejNote)
                    sErrorMessage = sMessage
                    Return False
                Else

                    ' has PDF attached?
                    If Not oMailDoc.Page(1).IsEDocument Then
                        oMailDoc.Reject(sRejNote)
                        sErrorMessage = sMessage
                        Return False
                    End If
                End If


            Else

                For iPage As Integer = 1 To oMailDoc.PageCount
                    If oMailDoc.Page(iPage).IsEDocument Then
                        oMailDoc.Reject(sRejNote)
                        sErrorMessage = sMessage
                        Return False
                    End If
                Next

            End If
        Next

        Return True
    End Function

    ' MDS7687 move document to new batch with different batch class - for dialog
    Private Function MoveDocumentToBatchWithNewBatchClass(ByVal oParentDocumentElement As DBLiteOpt_9SP2.ACDataElement,
                                                          ByVal oChildBatchElement As DBLiteOpt_9SP2.ACDataElement) As DBLiteOpt_9SP2.ACDataElement


        ' Creates an empty document in the child batch and passes each parent page through the
        ' child batch's loose pages into the new document. The parent element is then deleted, and
        ' the new document element is returned.
        Dim oNewDocumentElement As DBLiteOpt_9SP2.ACDataElement
        Dim oBatchPagesElement As DBLiteOpt_9SP2.ACDataElement
        Dim oParentDocPagesElement As DBLiteOpt_9SP2.ACDataElement
        Dim oNewDocPagesElement As DBLiteOpt_9SP2.ACDataElement
        Dim oParentPagelist As DBLiteOpt_9SP2.ACDataElementCollection

        oNewDocumentElement = CreateEmptyDocument(oChildBatchElement)
        oBatchPagesElement = GetPagesElement(oChildBatchElement)
        oParentDocPagesElement = GetPagesElementFromDoc(oParentDocumentElement)
        oParentPagelist = GetPageElementsFromPages(oParentDocPagesElement)

        oNewDocPagesElement = GetPagesElementFromDoc(oNewDocumentElement)


        Dim i As Integer
        ' The page collection is read before any page moves, and its one-based Count is fixed when
        ' the For starts.
        For i = 1 To oParentPagelist.Count
            Dim oMovedpage As DBLiteOpt_9SP2.ACDataElement
            Dim oCurrentpage As DBLiteOpt_9SP2.ACDataElement

            oCurrentpage = oParentPagelist.Item(i)
            oMovedpage = oBatchPagesElement.MoveElementToBatch(oCurrentpage)
            ' MoveToBack with a forward loop keeps the page order, where SeparateDocMovePages uses
            ' MoveToFront and walks backwards.
            oMovedpage.MoveToBack(oNewDocPagesElement)

        Next

        ' Deleted only after every page has moved, so no page is deleted with its parent.
        oParentDocumentElement.Delete()

        Return oNewDocumentElement

    End Function

    ''' <summary>
    ''' Creates a new document element under the batch's "Documents" child; the new element has no
    ''' pages container yet.
    ''' </summary>
    Private Shared Function CreateEmptyDocument(ByVal oBatchElement As DBLiteOpt_9SP2.ACDataElement) As DBLiteOpt_9SP2.ACDataElement
        Dim oDataElement As DBLiteOpt_9SP2.ACDataElement
        Dim oDocumentsElement As DBLiteOpt_9SP2.ACDataElement

        Const strDOCUMENTS = "Documents"
        Const strDOCUMENT = "Document"

        oDocumentsElement = oBatchElement.FindChildElementByName(strDOCUMENTS)
        oDataElement = oDocumentsElement.CreateChildElement(strDOCUMENT)

        Return oDataElement
    End Function

    ''' <summary>
    ''' Returns the batch's loose pages container. Unlike GetPagesElementFromDoc, it does not create
    ''' the container when the lookup yields Nothing.
    ''' </summary>
    Protected Shared Function GetPagesElement(ByVal oBatchElement As DBLiteOpt_9SP2.ACDataElement) As DBLiteOpt_9SP2.ACDataElement
        Dim oPagesElement As DBLiteOpt_9SP2.ACDataElement
        oPagesElement = oBatchElement.FindChildElementByName(strLOOSEPAGES)

        Return oPagesElement
    End Function


    ''' <summary>
    ''' Collects the page elements named by strLOOSEPAGE under the given container.
    ''' </summary>
    Protected Shared Function GetPageElementsFromPages(ByVal oPagesElement As DBLiteOpt_9SP2.ACDataElement) As DBLiteOpt_9SP2.ACDataElementCollection
        Dim oPageElementCollection As DBLiteOpt_9SP2.ACDataElementCollection

        oPageElementCollection = oPagesElement.FindChildElementsByName(strLOOSEPAGE)

        Return oPageElementCollection
    End Function

    ''' <summary>
    ''' Creates the pages container on demand, so a document fresh from CreateEmptyDocument gets one
    ''' before pages are moved into it.
    ''' </summary>
    Protected Shared Function GetPagesElementFromDoc(ByVal oDocumentElement As DBLiteOpt_9SP2.ACDataElement) As DBLiteOpt_9SP2.ACDataElement
        Dim oPagesElement As DBLiteOpt_9SP2.ACDataElement
        oPagesElement = oDocumentElement.FindChildElementByName(strLOOSEPAGES)

        If oPagesElement Is Nothing Then
            oPagesElement = oDocumentElement.CreateChildElement(strLOOSEPAGES)
        End If
        Return oPagesElement
    End Function

End Class
