Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Cascade.Image
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Capture.Backend
Imports System.IO
Imports System.Xml

Public MustInherit Class ACBatch

    ''' <summary>
    ''' The IBatch this object wraps; Reserved01, custom storage strings, published data folders,
    ''' setup and UniqueID generation all go through it.
    ''' </summary>
    Private m_oACDBBatch As IBatch
    ''' <summary>
    ''' Runtime element 0 of the batch; m_oBatchElement below is its Batch child and the parent of
    ''' the Pages, Documents, Folders, BatchFields, BatchHistoryEntries and BatchModules elements
    ''' read during initialization.
    ''' </summary>
    Private m_oRootElement As IACDataElement
    Private m_oBatchElement As IACDataElement

    'BatchInfo
    Private m_Name As String
    ''' <summary>
    ''' Parsed with CInt in the constructor; its 8-digit hex form names the batch image folder in
    ''' m_sBatchImagePath.
    ''' </summary>
    Private m_ExternalBatchID As Integer
    Private m_BatchClassName As String
    Private m_ModuleID As String
    Private m_CreationUserID As String
    Private m_CreationSiteName As String
    Private m_CreationDateTime As String
    Private m_ImageDirectory As String
    ''' <summary>
    ''' Kept in step with the Priority attribute by the Priority setter, which clamps new values
    ''' into the range 1 to 10.
    ''' </summary>
    Private m_Priority As Integer
    Private m_BatchGUID As String
    Private m_Description As String


    'Batch Fields
    Private m_BatchFieldList As DiagnosticSortedList(Of String, ACBatchField)

    'Batch History Entries
    Private m_BatchHistoryEntryList As List(Of ACBatchHistoryEntry)

    'Indexed folders
    Private m_IndexedFolderList As New List(Of ACFolder)

    'Indexed documents
    Private m_IndexedDocumentList As New List(Of ACDocument)

    'Directly belonging folders
    Private m_FolderList As New List(Of ACFolder)
    'Directly belonging documents
    Private m_DocumentList As New List(Of ACDocument)

    ' Loose pages
    Private m_PageList As List(Of ACPage)

    'Batch Setup object
    Private m_oBatchSetup As ACSetup

    'Batch module collection
    Private m_oBatchModules As List(Of ACBatchModule)

    ' Batch info
    Private m_nPagesScanned As Integer = 0
    ''' <summary>
    ''' Per-instance statistics counters, all starting at 0 together with m_nPagesScanned; the
    ''' Increment methods raise them and SaveStatistics writes the positive ones to the batch
    ''' element.
    ''' </summary>
    Private m_nPagesDeleted As Integer = 0
    Private m_nDocumentsCreated As Integer = 0
    Private m_nDocumentsDeleted As Integer = 0
    Private m_nChangedFormTypes As Integer = 0
    Private m_nPagesReplaced As Integer = 0

    ''' <summary>
    ''' Image directory plus the 8-digit hex external batch ID, computed once in the constructor and
    ''' never updated afterwards.
    ''' </summary>
    Private m_sBatchImagePath As String
    Private m_sCaptureAppTitle As String = String.Empty
    ''' <summary>
    ''' Bits accumulated by SetReserved01Flag; it starts at 0 on each instance and is not read back
    ''' from the batch.
    ''' </summary>
    Private m_reservedFlag As Short
    ''' <summary>
    ''' Set by InitBatchStructure; when True, documents loaded or created by this object are given a
    ''' UniqueID.
    ''' </summary>
    Private m_uniqueIdAvailable As Boolean
    ''' <summary>
    ''' Name of the batch node under the runtime root; the constructor and RejectAllDocuments both
    ''' look it up by this name.
    ''' </summary>
    Public Const XML_Name As String = "Batch"
    Public Const XML_Collection As String = "Batches"
    'BatchInfo Attributes
    Public Const ATTRIBVAL_Name As String = "Name"
    Public Const ATTRIBVAL_ExternalBatchID As String = "ExternalBatchID"
    Public Const ATTRIBVAL_BatchClassName As String = "BatchClassName"
    Public Const ATTRIBVAL_ModuleID As String = "ModuleID"
    Public Const ATTRIBVAL_CreationUserID As String = "CreationUserID"
    Public Const ATTRIBVAL_CreationSiteName As String = "CreationSiteName"
    Public Const ATTRIBVAL_CreationDateTime As String = "CreationDateTime"
    Public Const ATTRIBVAL_ImageDirectory As String = "ImageDirectory"
    Public Const ATTRIBVAL_Priority As String = "Priority"
    Public Const ATTRIBVAL_BatchGUID As String = "BatchGUID"
    Public Const ATTRIVVAL_Description As String = "Description"

    ''' <summary>
    ''' Attribute names under which SaveStatistics stores the statistics counters on the batch
    ''' element.
    ''' </summary>
    Public Const ATTRIBVAL_PagesScanned As String = "PagesScanned"
    Public Const ATTRIBVAL_PagesDeleted As String = "PagesDeleted"
    Public Const ATTRIBVAL_DocumentsCreated As String = "DocumentsCreated"
    Public Const ATTRIBVAL_DocumentsDeleted As String = "DocumentsDeleted"
    Public Const ATTRIBVAL_ChangedFormTypes As String = "ChangedFormTypes"
    Public Const ATTRIBVAL_PagesReplaced As String = "PagesReplaced"

    Private Const OPENING_BRACKET As String = "{"
    Private Const CLOSING_BRACKET As String = "}"

    ''' <summary>
    ''' Factories supplied by derived classes, each wrapping one data element in the concrete page,
    ''' document or folder type. Documents and folders receive their 0-based position in the flat
    ''' index as nInternalIndex, while pages receive their 1-based position among loose pages.
    ''' </summary>
    Public MustOverride Function InternalCreatePage(ByVal oPageElement As IACDataElement, ByVal nPageNumber As Integer) As ACPage
    Public MustOverride Function InternalCreateDocument(ByVal oDocumentElement As IACDataElement, ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACDocument
    Public MustOverride Function InternalCreateFolder(ByVal oFolderElement As IACDataElement, ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACFolder


    ''' <summary>
    ''' Works directly on the IBatch passed in, so it needs neither an ACBatch instance nor an
    ''' InitBatchStructure call. The Batch element is treated as the top folder: documents directly
    ''' under the batch are handled first, then each folder subtree recursively.
    ''' </summary>
    Public Shared Sub RejectAllDocuments(ByVal sRejectionNote As String, ByVal oActiveBatch As IBatch)
        BatchLogger.LogDebug("ACBatch", "RejectAllDocuments", String.Format("BatchId: {0};RejectionNote: {1}", oActiveBatch.BatchId, sRejectionNote))

        ' Runtime element 0 and its Batch child are the same path the constructor uses to reach
        ' m_oBatchElement.
        InternalRejectAllDocumentsInFolder(oActiveBatch.ExtractRuntimeACDataElement(0).FindChildElementByName(ACBatch.XML_Name), sRejectionNote)
    End Sub


    Private _pageGuids As SortedList(Of String, String)

    ''' <summary>
    ''' Rebuilds the page-GUID map from scratch: for each non-deleted document in the flat list,
    ''' every page GUID becomes a key mapping to its owning document's GUID. Both are normalised the
    ''' same way, so "{AB12-CD}" is stored as "ab12-cd". SortedList.Add throws if two pages carry
    ''' the same normalised GUID, which stops the rebuild part way.
    ''' </summary>
    Public Sub InitPageGuidList()

        ClearPageGuidList()

        If SupportsReporting Then
            Dim nDocCount As Integer = TotalACDocumentCount
            For nDocIndex As Integer = 1 To nDocCount
                Dim oACDoc As ACDocument = GetIndexedACDocument(nDocIndex)
                ' Pages of deleted documents are left out, so ContainsPageGuid reports False for
                ' them.
                If Not oACDoc.IsDeleted Then
                    '' Use lowercase and without braces to ensure uniqueness
                    Dim strDocGuid As String = oACDoc.DocumentGUID.ToLower().Replace("{", "").Replace("}", "")

                    Dim nPageCount As Integer = oACDoc.PageCount
                    For nPageIndex As Integer = 1 To nPageCount
                        Dim strPageGuid As String = oACDoc(nPageIndex).PageGUID
                        '' Use lowercase and without braces to ensure uniqueness
                        _pageGuids.Add(strPageGuid.ToLower().Replace("{", "").Replace("}", ""), strDocGuid)
                    Next
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Replaces the map with a new empty one. _pageGuids is created only here, so this method,
    ''' directly or through InitPageGuidList, must run before ContainsPageGuid reaches its lookup.
    ''' </summary>
    Public Sub ClearPageGuidList()

        BatchLogger.LogDebug("ACBatch", "ClearPageGUIDList", "Clearing the internal list of page GUIDs of the current batch")

        _pageGuids = New SortedList(Of String, String)

    End Sub

    ''' <summary>
    ''' Applies the same lower-casing and brace stripping as InitPageGuidList, so callers may pass a
    ''' GUID in any case, with or without braces. Since SupportsReporting returns True, the lookup
    ''' branch is the one taken, and the answer reflects the map as of the last InitPageGuidList.
    ''' </summary>
    Public Function ContainsPageGuid(ByVal guid As String) As Boolean

        Dim bFound As Boolean

        If Not SupportsReporting Then
            BatchLogger.LogDebug("ACBatch", "ContainsPageGUID", "Current KC does not support reporting")
            bFound = False
        Else
            '' Use lowercase and without braces to correctly find the GUID.
            guid = guid.ToLower().Replace("{", "").Replace("}", "")

            bFound = _pageGuids.ContainsKey(guid)
        End If


        Return bFound

    End Function


    ''' <summary>
    ''' Maps a normalised document GUID to its 1-based position in m_IndexedDocumentList, the same
    ''' numbering GetIndexedACDocument takes. Unlike _pageGuids it exists from construction, so
    ''' lookups before the first InitDocGuidList simply find nothing.
    ''' </summary>
    Private _docGuids As New SortedList(Of String, Integer)

    ''' <summary>
    ''' Registers each document in the flat list, deleted ones included, under its normalised GUID;
    ''' a document at flat index 3 with GUID "{9F-01}" is stored as "9f-01" mapped to 3. Duplicate
    ''' normalised GUIDs make SortedList.Add throw.
    ''' </summary>
    Public Sub InitDocGuidList()

        ClearDocGuidList()

        If Not SupportsReporting Then
            BatchLogger.LogWarning("ACBatch", "InitDocGuidList", "Current KC does not support reporting")
        Else
            BatchLogger.LogWarning("ACBatch", "InitDocGuidList", String.Format("Total document count: {0}", TotalACDocumentCount))
            Dim total As Integer = TotalACDocumentCount

            For docIndex As Integer = 1 To total
                Dim doc As ACDocument = GetIndexedACDocument(docIndex)
                '' Use lowercase and without braces to ensure uniqueness
                Dim docGuid As String = doc.DocumentGUID.ToLower().Replace("{", "").Replace("}", "")
                _docGuids.Add(docGuid, docIndex)
            Next
        End If

    End Sub

    Public Sub ClearDocGuidList()

        _docGuids = New SortedList(Of String, Integer)

    End Sub

    ''' <summary>
    ''' On a hit flatDocIndex receives the 1-based flat index to pass to GetIndexedACDocument; on a
    ''' miss it is set to -1. On the non-reporting path it is left as the caller passed it.
    ''' </summary>
    Public Function ContainsDocGuid(ByVal guid As String, ByRef flatDocIndex As Integer) As Boolean

        If Not SupportsReporting Then
            BatchLogger.LogWarning("ACBatch", "ContainsDocGUID", "Current KC does not support reporting")
            Return False
        End If

        '' Use lowercase and without braces to correctly find the GUID.
        guid = guid.ToLower().Replace("{", "").Replace("}", "")

        If _docGuids.ContainsKey(guid) Then
            flatDocIndex = _docGuids(guid)
            Return True
        End If

        flatDocIndex = -1
        Return False

    End Function

    ''' <summary>
    ''' Derived from the entry count, so a batch with no documents reports False even after
    ''' InitDocGuidList has run, and ClearDocGuidList turns it back to False.
    ''' </summary>
    Public ReadOnly Property DocGuidListInitialized() As Boolean
        Get
            Return Not (_docGuids.Count = 0)
        End Get
    End Property

#Region "Helper Methods"
    ''' <summary>
    ''' Handles one folder element: rejects the documents in its Documents child, then, for each
    ''' element under its Folders child, recurses into it and afterwards runs
    ''' InternalRejectAllDocuments on that subfolder's Documents child again.
    ''' </summary>
    Private Shared Sub InternalRejectAllDocumentsInFolder(ByVal oFolderElement As IACDataElement, ByVal sRejectionNote As String)

        BatchLogger.LogDebug("ACBatch", "InternalRejectAllDocumentsInFolder", "Reject all documents in folder", MethodStartEnd.Start)

        ' Reject all documents within the folder
        InternalRejectAllDocuments(oFolderElement.FindChildElementByName("Documents").FindChildElementsByName("Document"), sRejectionNote)
        Dim oCfolders As IACDataElementCollection = oFolderElement.FindChildElementByName("Folders").FindChildElementsByName("Folder")

        ' If some of my children is a folder, do the same recursively
        If oCfolders IsNot Nothing Then
            BatchLogger.LogDebug("ACBatch", "InternalRejectAllDocumentsInFolder", String.Format("Number of documents: {0}", oCfolders.Count))

            For nCount As Integer = 1 To oCfolders.Count
                Dim oCfolder As IACDataElement = oCfolders(nCount)
                InternalRejectAllDocumentsInFolder(oCfolder, sRejectionNote)
                InternalRejectAllDocuments(oCfolder.FindChildElementByName("Documents").FindChildElementsByName("Document"), sRejectionNote)
            Next
        End If

        BatchLogger.LogDebug("ACBatch", "InternalRejectAllDocumentsInFolder", "Reject all documents in folder", MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' Rejects each document element whose Released and Rejected attributes both convert to False
    ''' through BoolConverter, passing the shared note to ACDocument.Reject. A Nothing collection is
    ''' treated as empty, and indexing is 1-based as for all data-element collections in this class.
    ''' </summary>
    Private Shared Sub InternalRejectAllDocuments(ByVal oColDocuments As IACDataElementCollection, ByVal sRejectionNote As String)

        BatchLogger.LogDebug("ACBatch", "InternalRejectAllDocuments", "Reject all documents", MethodStartEnd.Start)

        If oColDocuments IsNot Nothing Then
            For nCount As Integer = 1 To oColDocuments.Count

                Dim oElement As IACDataElement = oColDocuments(nCount)

                If Not BoolConverter.Convert(oElement.AttributeValue("Released")) AndAlso Not BoolConverter.Convert(oElement.AttributeValue("Rejected")) Then
                    BatchLogger.LogDebug("ACBatch", "InternalRejectAllDocuments", String.Format("KC - Rejecting document sRejectionNote {0}", sRejectionNote))
                    ACDocument.Reject(oElement, sRejectionNote)
                End If
            Next
        End If

        BatchLogger.LogDebug("ACBatch", "InternalRejectAllDocuments", "Reject all documents", MethodStartEnd.Start)

    End Sub

#End Region

    ''' <summary>
    ''' Empties only the flat folder index; m_FolderList and the folder data elements stay as they
    ''' are, so folder lookups by flat index find nothing until folders are indexed again.
    ''' </summary>
    Public Sub ClearAllFolders()
        BatchLogger.LogDebug("ACBatch", "ClearAllFolders", "Delete all folders from internal list", MethodStartEnd.None)
        m_IndexedFolderList.Clear()
        m_IndexedFolderList = New List(Of ACFolder)()
    End Sub

#Region "Export/Import"
    ''' <summary>
    ''' Accumulates bits with a bitwise Or and writes the whole accumulated value to
    ''' IBatch.Reserved01 on every call. Bits are never cleared within an instance: calls with 1 and
    ''' then 4 leave Reserved01 at 5.
    ''' </summary>
    Public Sub SetReserved01Flag(ByVal value As Short)
        m_reservedFlag = m_reservedFlag Or value
        m_oACDBBatch.Reserved01 = m_reservedFlag
    End Sub
#End Region


#Region "FileSystemHelper Implementation"

    ''' <summary>
    ''' Return all image file names that are referenced in the structure. All 
    ''' deleted pages and documents are ignored.
    ''' </summary>
    Public ReadOnly Property ImageFilenames() As System.Collections.Generic.SortedList(Of String, String)
        Get
            ' Covers pages of documents in the flat index, both root and folder documents, but not
            ' loose pages in m_PageList. Keys are the lower-cased file names, which gives
            ' case-insensitive ordering; SortedList.Add throws if two non-deleted pages name the
            ' same file, even with different casing.
            Dim list As New System.Collections.Generic.SortedList(Of String, String)

            For i As Integer = 0 To m_IndexedDocumentList.Count - 1
                Dim oACDoc As ACDocument = m_IndexedDocumentList(i)

                If Not oACDoc.IsDeleted Then

                    For j As Integer = 1 To oACDoc.PageCount
                        Dim acPage As ACPage = oACDoc(j)
                        Dim image As String = acPage.ImageFilename

                        list.Add(image.ToLower(), image)
                    Next
                End If
            Next

            Return list
        End Get


    End Property

    'Get Module
    Public Function GetBatchModule(ByVal nIndex As Integer) As ACBatchModule
        ' Takes a 0-based index, unlike the 1-based document, folder, page and field getters
        ' elsewhere in this class.
        Return m_oBatchModules(nIndex)
    End Function

    'Get module count
    Public Function GetBatchModuleCount() As Integer
        Return m_oBatchModules.Count
    End Function


    ''' <summary>
    ''' Exposes the live root-folder list itself, so changes made through it bypass the data element
    ''' tree.
    ''' </summary>
    Friend ReadOnly Property Folderlist As List(Of ACFolder)
        Get
            Return m_FolderList
        End Get
    End Property

    ''' <summary>
    ''' nCount defaults to 1; callers recording several items at once pass the total. No range is
    ''' checked, so a negative count lowers the running total.
    ''' </summary>
    Public Sub IncrementDocumentsCreated(Optional ByVal nCount As Integer = 1)
        m_nDocumentsCreated += nCount
    End Sub

    Public Sub IncrementDocumentsDeleted(Optional ByVal nCount As Integer = 1)
        m_nDocumentsDeleted += nCount
    End Sub

    Public Sub IncrementPagesScanned(Optional ByVal nCount As Integer = 1)
        m_nPagesScanned += nCount
    End Sub

    Public Sub IncrementPagesDeleted(Optional ByVal nCount As Integer = 1)
        m_nPagesDeleted += nCount
    End Sub

    Public Sub IncrementChangedFormTypes(Optional ByVal nCount As Integer = 1)
        m_nChangedFormTypes += nCount
    End Sub

    Public Sub IncrementPagesReplaced(Optional ByVal nCount As Integer = 1)
        m_nPagesReplaced += nCount
    End Sub

    ''' <summary>
    ''' Writes each batch counter that is above zero as an attribute on the batch element; counters
    ''' still at 0 leave any existing attribute untouched. Counters are not reset afterwards, so a
    ''' second call writes the running totals again. Each non-deleted document in the flat list then
    ''' saves its own statistics, told with True only when the new state is
    ''' DatabaseBatchState_InExportedReleased.
    ''' </summary>
    Public Sub SaveStatistics(ByVal newBatchState As DorvolinDbState)

        BatchLogger.LogDebug("ACBatch", "SaveStatistics", "Save batch statistics", MethodStartEnd.Start)

        'Save batch statistics as attributes of the batch elemen
        If m_nDocumentsCreated > 0 Then
            m_oBatchElement.AttributeValue(ATTRIBVAL_DocumentsCreated) = m_nDocumentsCreated
        End If
        If m_nChangedFormTypes > 0 Then
            m_oBatchElement.AttributeValue(ATTRIBVAL_ChangedFormTypes) = m_nChangedFormTypes
        End If
        If m_nDocumentsDeleted > 0 Then
            m_oBatchElement.AttributeValue(ATTRIBVAL_DocumentsDeleted) = m_nDocumentsDeleted
        End If
        If m_nPagesDeleted > 0 Then
            m_oBatchElement.AttributeValue(ATTRIBVAL_PagesDeleted) = m_nPagesDeleted
        End If
        If m_nPagesReplaced > 0 Then
            m_oBatchElement.AttributeValue(ATTRIBVAL_PagesReplaced) = m_nPagesReplaced
        End If

        If m_nPagesScanned > 0 Then
            m_oBatchElement.AttributeValue(ATTRIBVAL_PagesScanned) = m_nPagesScanned
        End If

        For Each oACDoc As ACDocument In m_IndexedDocumentList
            ' Don't save statistics for deleted documents
            If Not oACDoc.IsDeleted Then
                oACDoc.SaveStatistics(newBatchState = DorvolinDbState.DatabaseBatchState_InExportedReleased)
            End If
        Next

        BatchLogger.LogDebug("ACBatch", "SaveStatistics", "Save batch statistics", MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' Covers only documents directly under the batch; documents inside folders are not refreshed
    ''' by this method.
    ''' </summary>
    Public Sub RefreshDocumentAttributes()
        ''Loop through all documents in the batch root and refresh the attributes

        BatchLogger.LogDebug("ACBatch", "RefreshDocumentAttributes", "Refreshing the attributes of all documents in the batch root", MethodStartEnd.None)

        For i As Integer = 0 To m_DocumentList.Count - 1
            Dim oACDoc As ACDocument = m_DocumentList(i)
            oACDoc.RefreshAttibutes()
        Next
    End Sub

    ''' <summary>
    ''' Returns True unconditionally, so each branch guarded by Not SupportsReporting is reached
    ''' only through its other condition, an empty GUID, and the non-reporting warnings in the GUID
    ''' lookups are never logged.
    ''' </summary>
    Friend ReadOnly Property SupportsReporting As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Declared Default, so callers can write oBatch("ModuleID"). Searches m_oBatchModules in
    ''' BatchModule element order: with modules Scan, Validation, Export, "Export" is found at index
    ''' 2, equal to Count - 1, giving True; an unknown ID falls through to False and an empty ID
    ''' throws.
    ''' </summary>
    Default Public ReadOnly Property IsLastModule(ByVal sCurrentModuleID As String) As Boolean
        Get
            'Check if this is the last module

            If Len(sCurrentModuleID) = 0 Then
                BatchLogger.LogError("ACBatch", "IsLastModule", "No module ID specified: Error in implementation")
                Throw New Exception("No module ID specified: Error in implementation")
            End If

            For nModuleIdx As Integer = 0 To m_oBatchModules.Count - 1
                If m_oBatchModules(nModuleIdx).ModuleID = sCurrentModuleID Then
                    Return (nModuleIdx = m_oBatchModules.Count - 1)
                End If
            Next

            'Current Module not found
            Return False
        End Get
    End Property

    ''' <summary>
    ''' When the batch class advances batches in error, returns True if the current module is the
    ''' configured error module or any module listed after it. With modules Scan, Recognition,
    ''' Validation, Export and Recognition as error module, Validation gives True and Scan gives
    ''' False. With the setting off, or the current module before the error module or absent, the
    ''' result is False; an empty ID throws.
    ''' </summary>
    Public ReadOnly Property PartialBatchRelease(ByVal sCurrentModuleID As String) As Boolean

        Get
            Dim bAfterErrorModule As Boolean

            If Len(sCurrentModuleID) = 0 Then
                BatchLogger.LogError("ACBatch", "PartialBatchRelease", "No module ID specified: Error in implementation")
                Throw New Exception("No module ID specified: Error in implementation")
            End If

            If ACBatchSetup.ACBatchClass.AdvanceBatchesInError Then
                For Each oACBatchModule As ACBatchModule In m_oBatchModules

                    ' Once the error module has been passed the flag stays set, so it and every
                    ' module after it can match the current ID.
                    If oACBatchModule.ModuleID = ACBatchSetup.ACBatchClass.AdvanceBatchesInErrorModuleID Then
                        bAfterErrorModule = True
                    End If

                    If bAfterErrorModule = True Then
                        If oACBatchModule.ModuleID = sCurrentModuleID Then
                            Return True
                        End If
                    End If

                Next
                Return False
            Else
                Return False
            End If
        End Get

    End Property

#End Region

    ''' <summary>
    ''' nDocIdx is a 1-based index into the flat document list and nSplitPage is the last page the
    ''' original keeps. Pages nSplitPage+1 to PageCount move to a newly created document element,
    ''' which is then wrapped, registered and placed right after the original. A 5-page document
    ''' split at 2 keeps pages 1 and 2 while the new document receives 3 to 5. An empty newDocGUID
    ''' takes CreateDocumentElement's path without an explicit GUID.
    ''' </summary>
    Public Function SplitDocument(ByVal newDocGUID As String, ByVal nDocIdx As Integer, ByVal nSplitPage As Integer) As ACDocument
        BatchLogger.LogDebug("ACBatch", "SplitDocument", "Split document at the specified position", MethodStartEnd.Start)
        BatchLogger.LogDebug("ACBatch", "SplitDocument", String.Format("Guid: {0}; DocIndex: {1};SplitPage: {2}", newDocGUID, nDocIdx, nSplitPage))

        Dim oOriginalDoc As ACDocument = m_IndexedDocumentList(nDocIdx - 1)

        Dim oDocElement As IACDataElement
        Dim oPagesElement As IACDataElement
        ' Insert position for the new document inside a parent folder, one past the original's
        ' order number; it only matters when the original sits in a folder, since root documents
        ' are repositioned by MoveDocument below.
        Dim n As Integer = CInt(oOriginalDoc.OrderNumber) + 1

        ' Create the new document's IACDataElement...

        BatchLogger.LogDebug("ACBatch", "SplitDocument", String.Format("Creating new document element, DocGUID: {0}", newDocGUID))

        oDocElement = CreateDocumentElement(newDocGUID)
        oPagesElement = oDocElement.FindChildElementByName("Pages")

        ' Move the pages after the split onto our new document...

        For i As Integer = oOriginalDoc.PageCount To nSplitPage + 1 Step -1
            oOriginalDoc(i).DataElement.MoveToFront(oPagesElement)
        Next

        ' Reload pages of old document
        BatchLogger.LogDebug("ACBatch", "SplitDocument", "Reload pages of old document")

        ' The original's page objects are rebuilt from the page elements it still holds, since the
        ' moved elements now belong to the new document's Pages element.
        oOriginalDoc.LoadPages(Me, oOriginalDoc)

        ' Create a new ACDocument based on the data element...

        Dim oNewACDoc As ACDocument = AddDocumentElement(oDocElement, oOriginalDoc.ParentFolder, n)

        ' check if we have to move document to the same position...
        If oOriginalDoc.ParentFolder Is Nothing Then
            BatchLogger.LogDebug("ACBatch", "SplitDocument", "Moving document behind the original document")

            ' AddDocumentElement appended the new document at the end of m_DocumentList. IndexOf
            ' is 0-based, so the first +1 gives the original's 1-based position and the second the
            ' slot after it; an original at index 3, position 4, sends the new document to
            ' position 5.
            MoveDocument(oNewACDoc, Me.m_DocumentList.IndexOf(oOriginalDoc) + 1 + 1)
        End If

        BatchLogger.LogDebug("ACBatch", "SplitDocument", "Split document at the specified position", MethodStartEnd.End)

        Return oNewACDoc
    End Function

#Region "Private Batch Variables"

    ''' <summary>
    ''' Created from the IBatch on first access and reused afterwards; PartialBatchRelease reads its
    ''' batch class settings.
    ''' </summary>
    Public ReadOnly Property ACBatchSetup() As ACSetup
        Get
            If m_oBatchSetup Is Nothing Then
                m_oBatchSetup = New ACSetup(m_oACDBBatch)
            End If

            Return m_oBatchSetup
        End Get

    End Property

    Public ReadOnly Property RootElement() As IACDataElement
        Get
            Return m_oRootElement
        End Get
    End Property

    Public ReadOnly Property BatchElement() As IACDataElement
        Get
            Return m_oBatchElement
        End Get
    End Property

    ''' <summary>
    ''' Holds the value after the constructor removed one trailing backslash and passed it through
    ''' NormalizePath.
    ''' </summary>
    Public ReadOnly Property ImageDirectory() As String
        Get
            Return m_ImageDirectory
        End Get
    End Property
#End Region

#Region "Add elements to the structure"
    ''' <summary>
    ''' Wraps an existing document element in an ACDocument and registers it; its internal index is
    ''' the flat list's count before the add, which is its 0-based position since it is appended
    ''' there. With a parent folder it is inserted into that folder at NewIndex (1-based), or at the
    ''' end when NewIndex is -1; without one it is appended to m_DocumentList and NewIndex is
    ''' ignored. The data element itself is not moved here.
    ''' </summary>
    Public Function AddDocumentElement(ByVal oDocumentElement As IACDataElement, ByVal oParentFolder As ACFolder, Optional ByVal NewIndex As Integer = -1) As ACDocument

        BatchLogger.LogDebug("ACBatch", "AddDocumentElement", "Add new document element to the batch", MethodStartEnd.Start)

        Dim sACFolder As String = String.Empty

        If oParentFolder IsNot Nothing Then
            sACFolder = oParentFolder.FolderGUID
        End If
        BatchLogger.LogDebug("ACBatch", "AddDocumentElement", "Creating a document")
        Dim oNewACDoc As ACDocument = InternalCreateDocument(oDocumentElement, m_IndexedDocumentList.Count, Me)

        If oParentFolder IsNot Nothing Then
            Dim i As Integer
            If NewIndex = -1 Then
                i = oParentFolder.ACDocumentCount + 1
            Else
                i = NewIndex
            End If
            oNewACDoc.ParentFolder = oParentFolder
            BatchLogger.LogDebug("ACBatch", "AddDocumentElement", String.Format("InsertDocument DocGUID: {0} and insert index: {1}", oNewACDoc.DocumentGUID, i))

            oParentFolder.InsertDocument(oNewACDoc, i)
        Else
            BatchLogger.LogDebug("ACBatch", "AddDocumentElement", String.Format("Add document DocGUID: {0}", oNewACDoc.DocumentGUID))
            m_DocumentList.Add(oNewACDoc)
        End If

        m_IndexedDocumentList.Add(oNewACDoc)
        BatchLogger.LogDebug("ACBatch", "AddDocumentElement", "Add new document element to the batch", MethodStartEnd.End)

        Return oNewACDoc
    End Function

    ''' <summary>
    ''' Creates a new Document element under the batch-level Documents element and counts it in
    ''' DocumentsCreated; callers place it afterwards. An empty GUID uses CreateChildElement,
    ''' otherwise the GUID is formatted by GuidConverter.FormatForCapture, upper-cased and passed to
    ''' CreateChildElement2. When InitBatchStructure enabled UniqueIDs, a fresh one from the IBatch
    ''' is written on both paths.
    ''' </summary>
    Public Function CreateDocumentElement(ByVal GUID As String) As IACDataElement

        Dim oDocElement As IACDataElement

        BatchLogger.LogDebug("ACBatch", "CreateDocumentElement", "Create KC data element for the document", MethodStartEnd.Start)

        If Not SupportsReporting OrElse String.IsNullOrEmpty(GUID) Then
            BatchLogger.LogDebug("ACBatch", "CreateDocumentElement", String.Format("SupportsReporting: {0}", SupportsReporting))

            oDocElement = m_oBatchElement.FindChildElementByName("Documents").CreateChildElement("Document")

            ' The document unique ID may already be set (in the case of a split). If not, we create it now.
            If m_uniqueIdAvailable Then
                oDocElement.AttributeValue("UniqueID") = ACDBBatch.GenerateDocumentUniqueID2().ToString()
            End If

            IncrementDocumentsCreated()
            BatchLogger.LogDebug("ACBatch", "CreateDocumentElement", "Create KC data element for the document", MethodStartEnd.Start)
            Return oDocElement

        Else
            Dim oParentElement As IACDataElement = m_oBatchElement.FindChildElementByName("Documents")

            GUID = GuidConverter.FormatForCapture(GUID).ToUpper()

            oDocElement = oParentElement.CreateChildElement2("Document", GUID)

            ' The document unique ID may already be set (in the case of a split). If not, we create it now.
            If m_uniqueIdAvailable Then
                oDocElement.AttributeValue("UniqueID") = ACDBBatch.GenerateDocumentUniqueID2().ToString()
            End If

            IncrementDocumentsCreated()
            BatchLogger.LogDebug("ACBatch", "CreateDocumentElement", "Create KC data element for the document", MethodStartEnd.End)

            Return oDocElement
        End If

    End Function

    ''' <summary>
    ''' Creates a loose page element under the batch's Pages element, records its image file and,
    ''' for non-e-documents, its resolution and colour flag, and counts it as scanned. It then moves
    ''' the element to position nPos (1-based; -1 or lower appends), rebuilds m_PageList and returns
    ''' the ACPage at that position. Unlike CreateDocumentElement, the formatted GUID is not
    ''' upper-cased.
    ''' </summary>
    Public Function AddPage(ByVal pageImage As CscImage, ByVal pageFilename As String, ByVal GUID As String, _
                            Optional ByVal nPos As Integer = -1) As ACPage

        BatchLogger.LogDebug("ACBatch", "AddPage", "Add a page to the specified position", MethodStartEnd.Start)
        BatchLogger.LogDebug("ACBatch", "AddPage", String.Format("PageFilename: {0};GUID: {1};Position: {2}", pageFilename, GUID, nPos))

        Dim oParentElement As IACDataElement
        Dim oPageElement As IACDataElement

        If (Not SupportsReporting) OrElse (String.IsNullOrEmpty(GUID)) Then
            BatchLogger.LogDebug("ACBatch", "AddPage", "Batch does not support reporting")

            BatchLogger.LogInformation("ACBatch", "AddPage", "Create page element", MethodStartEnd.Start)

            oParentElement = m_oBatchElement.FindChildElementByName("Pages")
            oPageElement = oParentElement.CreateChildElement("Page")

            BatchLogger.LogInformation("ACBatch", "AddPage", "Create page element", MethodStartEnd.End)
        Else
            BatchLogger.LogDebug("ACBatch", "AddPage", "Batch supports reporting")

            BatchLogger.LogInformation("ACBatch", "AddPage", "Create page element", MethodStartEnd.Start)

            oParentElement = Me.BatchElement.FindChildElementByName("Pages")
            GUID = GuidConverter.FormatForCapture(GUID)
            oPageElement = oParentElement.CreateChildElement2("Page", GUID)

            BatchLogger.LogInformation("ACBatch", "AddPage", "Create page element", MethodStartEnd.End)

        End If

        oPageElement.AttributeValue("ImageFile") = pageFilename

        ' If we actually retrieved TIFF attributes set them here...
        If Not ACPage.GetIsEDocument(oPageElement) Then

            oPageElement.AttributeValue("HorzDpi") = CInt(pageImage.XResolution)
            oPageElement.AttributeValue("VertDpi") = CInt(pageImage.YResolution)

            ' Counted as colour when samples are 8 bits with 3 or 1 per pixel, so 8-bit greyscale
            ' qualifies as well as 24-bit RGB, while 1-bit bilevel images give False.
            Dim bColorImage As Boolean = (pageImage.BitsPerSample = 8) And ((pageImage.SamplesPerPixel = 3) Or (pageImage.SamplesPerPixel = 1))
            oPageElement.AttributeValue("ColorImage") = BoolConverter.ConvertBack(bColorImage)

            BatchLogger.LogDebug("ACBatch", "AddPage", String.Format("ACPage.ATTRIBVAL_HORZDPI {0};ACPage.ATTRIBVAL_VERTDPI: {1};ACPage.ATTRIBVAL_COLORIMAGE: {2}", oPageElement.AttributeValue("HorzDpi"), oPageElement.AttributeValue("VertDpi"), oPageElement.AttributeValue("ColorImage")))

        End If

        BatchLogger.LogDebug("ACBatch", "AddPage", "Increment scanned page count")

        IncrementPagesScanned()

        ' Position checks use m_PageList as it was before this page, since InitializePages has not
        ' run yet: with 3 loose pages, nPos -1 becomes 4, which is above 3 and sends the element
        ' to the back.
        If nPos <= -1 Then
            nPos = m_PageList.Count + 1
        End If

        If nPos = 1 Then
            BatchLogger.LogDebug("ACBatch", "AddPage", "Move page element to front")
            oPageElement.MoveToFront(oParentElement)
        ElseIf nPos > m_PageList.Count Then
            BatchLogger.LogDebug("ACBatch", "AddPage", "Move page element to back")
            oPageElement.MoveToBack(oParentElement)
        Else
            Dim oInsertPage As ACPage = m_PageList(nPos - 1)
            Dim ope As IACDataElement = oInsertPage.DataElement
            BatchLogger.LogDebug("ACBatch", "AddPage", "Move before page element")
            oPageElement.MoveElementBefore(ope)
        End If

        ' The page list is rebuilt from element order, so ACPage objects previously held for loose
        ' pages are replaced and the new page gets its own object and page number.
        InitializePages()

        ' Maps nPos to the new page's 0-based index in the rebuilt list; positions past the end
        ' mean the last entry, so nPos 10 with 4 pages after the rebuild gives index 3.
        Dim nTempPos As Integer = 0
        If nPos > m_PageList.Count Then
            nTempPos = m_PageList.Count - 1
        Else
            nTempPos = nPos - 1
        End If

        BatchLogger.LogDebug("ACBatch", "AddPage", "Add a page to the specified position", MethodStartEnd.End)

        Return m_PageList(nTempPos)
    End Function
#End Region

#Region "Common Helper Functions"
    ''' <summary>
    ''' Paths containing a tilde are passed through DirectoryInfo.FullName; any other path,
    ''' including a relative one, is returned unchanged.
    ''' </summary>
    Private Function NormalizePath(ByVal strPath As String) As String
        If strPath.IndexOf("~"c) = -1 Then
            Return strPath
        End If

        Dim info As New DirectoryInfo(strPath)
        Return info.FullName
    End Function
#End Region

#Region "Initialization"
    ''' <summary>
    ''' Reads only batch-level information: the IBatch, runtime element 0, its Batch child and that
    ''' element's attributes. Pages, documents, folders, fields, history and modules stay unbuilt
    ''' until InitBatchStructure is called. ExternalBatchID and Priority go through CInt, so a
    ''' non-numeric attribute value makes construction fail.
    ''' </summary>
    Public Sub New(ByVal batch As IBatch)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("In ACBatch Constructor - BatchID: {0}", batch.BatchId))

        m_sCaptureAppTitle = CaptureBackend.Default.CaptureInfo.AppTitle

        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("External application name for Capture: {0}", m_sCaptureAppTitle))
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("Reporting supported: {0}", SupportsReporting))

        m_oACDBBatch = batch
        m_oRootElement = batch.ExtractRuntimeACDataElement(0)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("Access Runtime Information: {0}", m_oRootElement))

        m_oBatchElement = m_oRootElement.FindChildElementByName(ACBatch.XML_Name)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("Batch element: {0}", m_oBatchElement))

        'BatchINFO
        m_Name = m_oBatchElement.AttributeValue(ATTRIBVAL_Name)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - Name: {0}", m_Name))

        m_ExternalBatchID = CInt(m_oBatchElement.AttributeValue(ATTRIBVAL_ExternalBatchID))
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - ExternalBatchID: {0}", m_ExternalBatchID))

        m_BatchClassName = m_oBatchElement.AttributeValue(ATTRIBVAL_BatchClassName)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - BatchClassName: {0}", m_BatchClassName))

        m_ModuleID = m_oBatchElement.AttributeValue(ATTRIBVAL_ModuleID)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - ModuleID: {0}", m_ModuleID))

        m_CreationUserID = m_oBatchElement.AttributeValue(ATTRIBVAL_CreationUserID)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - CreationUserID: {0}", m_CreationUserID))


        m_CreationSiteName = m_oBatchElement.AttributeValue(ATTRIBVAL_CreationSiteName)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - CreationSiteName: {0}", m_CreationSiteName))

        m_CreationDateTime = m_oBatchElement.AttributeValue(ATTRIBVAL_CreationDateTime)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - CreationDateTime: {0}", m_CreationDateTime))

        m_ImageDirectory = m_oBatchElement.AttributeValue(ATTRIBVAL_ImageDirectory)

        ' One trailing backslash is removed so the image path below can add its own separator:
        ' "C:\Images\" becomes "C:\Images".
        If m_ImageDirectory.EndsWith("\") Then
            m_ImageDirectory = m_ImageDirectory.Substring(0, m_ImageDirectory.Length - 1)
        End If
        m_ImageDirectory = NormalizePath(m_ImageDirectory)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - ImageDirectory: {0}", m_ImageDirectory))

        m_Priority = CInt(m_oBatchElement.AttributeValue(ATTRIBVAL_Priority))
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - Priority: {0}", m_Priority))

        m_BatchGUID = GuidConverter.FormatWithoutBrackets(m_oBatchElement.AttributeValue(ACBatch.ATTRIBVAL_BatchGUID))
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - BatchGUID: {0}", m_BatchGUID))

        m_Description = m_oBatchElement.AttributeValue(ATTRIVVAL_Description)
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - Description: {0}", m_Description))

        ' The batch image folder is the image directory plus the 8-digit hex external ID, so
        ' ExternalBatchID 255 gives "C:\Images\000000FF".
        m_sBatchImagePath = m_ImageDirectory & "\" & Hex_ExternalBatchID
        BatchLogger.LogDebug("ACBatch", "CTOR", String.Format("BatchInfo - BatchImagePath: {0}", m_sBatchImagePath))

    End Sub

    ''' <summary>
    ''' Must follow construction before the content members are used, since m_PageList,
    ''' m_BatchFieldList, m_BatchHistoryEntryList and m_oBatchModules are created only here. The
    ''' flag is stored first because InitializeDocuments reads it through UniqueIdAvailable.
    ''' </summary>
    Public Sub InitBatchStructure(ByVal makeUniqueIdAvailable As Boolean)
        'Set uniqueIdAvailable flag
        m_uniqueIdAvailable = makeUniqueIdAvailable

        BatchLogger.LogDebug("ACBatch", "InitBatchStructure", String.Format("Initializes the batch structure of the given KC batch, MakeUniqueIdAvailable: {0}", makeUniqueIdAvailable))

        'Content
        InitializeBatchFields()
        InitializeBatchHistoryEntries()
        InitializePages()

        ' Documents come before folders because InitializeDocuments resets the flat document list
        ' and InitializeFolders then appends the folder documents after the root ones.
        InitializeDocuments()
        InitializeFolders()

        'Batch modules
        InitializeBatchModules()

    End Sub

#End Region

#Region "Batch Info Accessors"
    Public ReadOnly Property Description As String
        Get
            Return Me.m_Description
        End Get
    End Property

    Public ReadOnly Property CaptureAppTitle() As String
        Get
            Return Me.m_sCaptureAppTitle
        End Get
    End Property

    Public ReadOnly Property CustomPublishedDataFolder(ByVal moduleId As String) As String
        Get
            Return m_oACDBBatch.CustomPublishedDataFolder(moduleId)
        End Get
    End Property

    Public ReadOnly Property UniqueIdAvailable() As Boolean
        Get
            Return Me.m_uniqueIdAvailable
        End Get
    End Property

    ''' <summary>
    ''' Hex yields upper-case digits, padded on the left with zeros to 8 characters, so 26 gives
    ''' "0000001A"; Hex of a negative Integer already has 8 digits.
    ''' </summary>
    Public ReadOnly Property Hex_ExternalBatchID() As String
        Get
            Return Hex(Me.m_ExternalBatchID).ToString.PadLeft(8, "0"c)
        End Get
    End Property

    Public ReadOnly Property BatchImagePath() As String
        Get
            Return Me.m_sBatchImagePath
        End Get
    End Property

    Public ReadOnly Property ExternalBatchID() As Integer
        Get
            Return Me.m_ExternalBatchID
        End Get
    End Property

    Public ReadOnly Property BatchClassName() As String
        Get
            Return Me.m_BatchClassName
        End Get
    End Property

    Public ReadOnly Property BatchGUID() As String
        Get
            Return Me.m_BatchGUID
        End Get
    End Property

    Public ReadOnly Property CreationUserID() As String
        Get
            Return Me.m_CreationUserID
        End Get
    End Property

    ''' <summary>
    ''' Taken from the last history entry in element order; with no history entries the index is -1
    ''' and the access throws.
    ''' </summary>
    Public ReadOnly Property OperatorUserID() As String
        Get
            Return Me.m_BatchHistoryEntryList(Me.m_BatchHistoryEntryList.Count - 1).UserID
        End Get
    End Property


    Public ReadOnly Property CreationSiteName() As String
        Get
            Return Me.m_CreationSiteName
        End Get
    End Property

    Public ReadOnly Property CreationDateTime() As String
        Get
            Return Me.m_CreationDateTime
        End Get
    End Property

    Public ReadOnly Property ACDBBatch() As IBatch
        Get
            Return m_oACDBBatch
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return m_Name
        End Get
    End Property

    ''' <summary>
    ''' Setting clamps the value: 15 is stored as 10, 0 or -3 as 1, and 1 to 9 are kept. The
    ''' comparison with the current value happens before clamping, so setting 15 on a batch already
    ''' at 10 writes 10 again. The attribute is written as a string alongside the cached value.
    ''' </summary>
    Public Property Priority() As Integer
        Get
            Return m_Priority
        End Get
        Set(ByVal value As Integer)
            If m_Priority <> value Then
                If value >= 10 Then
                    value = 10
                ElseIf value <= 0 Then
                    value = 1
                End If

                m_oBatchElement.AttributeValue(ATTRIBVAL_Priority) = value.ToString()
                m_Priority = value
            End If
        End Set
    End Property

#End Region

#Region "Documents"

    ''' <summary>
    ''' Counts only documents directly under the batch, deleted ones included; TotalACDocumentCount
    ''' covers folder documents as well.
    ''' </summary>
    Public ReadOnly Property ACDocumentCount() As Integer
        Get
            Return m_DocumentList.Count
        End Get
    End Property

    Public ReadOnly Property ACFolderCount() As Integer
        Get
            Return m_FolderList.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the document object of the indexed document collection.
    ''' </summary>
    Public Function GetIndexedACDocument(ByVal nDocIndex As Integer) As ACDocument
        ' 1-based: index 1 is entry 0 of the flat list, which holds root documents first and
        ' folder documents after them.
        Return m_IndexedDocumentList(nDocIndex - 1)
    End Function

    ''' <summary>
    ''' Returns the document at the specified index that has not been deleted. This means that deleted documents are not counted for the index.
    ''' </summary>
    Public Function GetDocumentByIndex(ByVal nDocIndex As Integer) As ACDocument

        ' Each deleted document passed over raises the target by one, so deleted documents are not
        ' counted: with A, B (deleted), C, index 2 becomes 3 at B and returns C. Only root-level
        ' documents are searched, and Nothing is returned when there are too few non-deleted ones.
        BatchLogger.LogDebug("ACBatch", "GetDocumentByIndex", "Get document by index")

        For nDocCount As Integer = 1 To Me.ACDocumentCount
            Dim oDoc As ACDocument
            oDoc = GetACDocument(nDocCount)

            If oDoc.IsDeleted Then
                'Deleted documents are not counted
                nDocIndex += 1
            Else
                If nDocIndex = nDocCount Then
                    Return oDoc
                End If
            End If
        Next
        Return Nothing
    End Function


    Public Function GetACDocument(ByVal nDocIndex As Integer) As ACDocument
        ' 1-based into the root-level list; deleted documents keep their positions.
        Return m_DocumentList(nDocIndex - 1)
    End Function

    ''' <summary>
    ''' Counts across the whole flat list, root and folder documents alike.
    ''' </summary>
    Public ReadOnly Property TotalACDocumentCountNotDeleted() As Integer
        Get
            Dim nResult As Integer
            For i As Integer = 0 To Me.m_IndexedDocumentList.Count - 1
                If Not m_IndexedDocumentList(i).IsDeleted Then
                    nResult += 1
                End If
            Next
            Return nResult
        End Get
    End Property

    Public ReadOnly Property TotalACDocumentCount() As Integer
        Get
            Return Me.m_IndexedDocumentList.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list; InitializeDocuments and Refresh replace it with a new instance, so a
    ''' reference held from before no longer tracks the batch.
    ''' </summary>
    Public ReadOnly Property IndexedDocumentList() As List(Of ACDocument)
        Get
            Return m_IndexedDocumentList
        End Get
    End Property

#End Region

#Region "Folders"

    ''' <summary>
    ''' Appends to the flat folder index and gives the folder its 0-based position there.
    ''' </summary>
    Friend Sub AddIndexedACFolder(ByVal oACFolder As ACFolder)
        BatchLogger.LogDebug("ACBatch", "AddIndexedACFolder", "Add a new folder object to the indexed folder list", MethodStartEnd.None)

        m_IndexedFolderList.Add(oACFolder)
        oACFolder.SetInternalIndex(m_IndexedFolderList.Count - 1)
    End Sub

    ''' <summary>
    ''' Returns the folder object of the passed index.
    ''' </summary>
    Public Function GetIndexedACFolder(ByVal nFolderIndex As Integer) As ACFolder
        BatchLogger.LogDebug("ACBatch", "GetIndexedACFolder", "Get folder object from the index folder list")
        ' 1-based into the flat folder index, which holds folders of every depth.
        Return m_IndexedFolderList(nFolderIndex - 1)
    End Function

    ''' <summary>
    ''' Returns the folder object of the passed index.
    ''' </summary>
    Public Function GetACFolder(ByVal nFolderIndex As Integer) As ACFolder
        BatchLogger.LogDebug("ACBatch", "GetACFolder", "Get folder object from the folder list of the batch")
        ' 1-based into the root-level folder list; deleted folders keep their positions.
        Return m_FolderList(nFolderIndex - 1)
    End Function

    ''' <summary>
    ''' Returns the folder's 1-based position among root folders with deleted folders up to and
    ''' including it left out: in F1, F2 (deleted), F3 the raw position of F3 is 3 and one deleted
    ''' folder brings it to 2. A folder not in the root list gives -1.
    ''' </summary>
    Public Function GetACIndexOfFolder(ByVal oACFolder As ACFolder) As Integer
        BatchLogger.LogDebug("ACBatch", "GetACIndexOfFolder", "Get index of folder in KC")
        ' Java compatible enumeration is 1 based...
        Dim n As Integer = m_FolderList.IndexOf(oACFolder)
        Dim nACIndex As Integer = n + 1
        If n < 0 Then Return -1
        For i As Integer = 0 To n
            If m_FolderList(i).IsDeleted Then
                nACIndex -= 1
            End If
        Next
        Return nACIndex
    End Function

    ''' <summary>
    ''' Returns the Nth,  folder that has not been deleted. This means that deleted folders are not counted for the index passed.
    ''' </summary>
    Public Function GetFolderByIndex(ByVal nFolderIndex As Integer) As ACFolder

        BatchLogger.LogDebug("ACBatch", "GetFolderByIndex", "Get specified folder")

        ' Same skipping rule as GetDocumentByIndex, applied to root folders only; Nothing when the
        ' index runs past the non-deleted folders.
        For nFoldCount As Integer = 1 To Me.ACFolderCount
            If Me.GetACFolder(nFoldCount).IsDeleted Then
                'deleted Folders are not counted
                nFolderIndex += 1
            ElseIf nFolderIndex = nFoldCount Then
                Return Me.GetACFolder(nFoldCount)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Counts every indexed folder at all depths, deleted ones included.
    ''' </summary>
    Public ReadOnly Property TotalACFolderCount() As Integer
        Get
            Return m_IndexedFolderList.Count
        End Get
    End Property

    Public ReadOnly Property TotalACFolderCountNotDeleted() As Integer
        Get
            Dim nResult As Integer
            For i As Integer = 0 To Me.m_IndexedFolderList.Count - 1
                If Not m_IndexedFolderList(i).IsDeleted Then
                    nResult += 1
                End If
            Next
            Return nResult
        End Get
    End Property

#End Region

#Region "Loose Pages"
    ''' <summary>
    ''' Loose pages only, as loaded by the last InitializePages.
    ''' </summary>
    Public ReadOnly Property ACPageCount() As Integer
        Get
            Return m_PageList.Count
        End Get
    End Property
#End Region

#Region "Batch Fields"
    Public ReadOnly Property ACBatchField(ByVal nIndex As Integer) As ACBatchField
        Get

            Return Me.m_BatchFieldList.Values(nIndex - 1)
        End Get
    End Property

    Public ReadOnly Property ACBatchFields As DiagnosticSortedList(Of String, ACBatchField)
        Get
            Return m_BatchFieldList
        End Get
    End Property

    Public ReadOnly Property ACBatchField(ByVal sACBatchFieldName As String) As ACBatchField
        Get
            ' Keyed by ACBatchField.Name, the key InitializeBatchFields stores each field under.
            Return Me.m_BatchFieldList(sACBatchFieldName)
        End Get
    End Property

    Public ReadOnly Property ACBatchFieldCount() As Integer
        Get
            Return Me.m_BatchFieldList.Count
        End Get
    End Property
#End Region

#Region "Loose Pages"
    Public ReadOnly Property ACLoosePage(ByVal nPageIndex As Integer) As ACPage
        Get
            Return m_PageList(nPageIndex - 1)
        End Get
    End Property

#End Region

#Region "Features introduced due to STPBS-4379, STPBS-4673"

    ''' <summary>
    ''' Reads a custom storage string from the IBatch; any exception is swallowed and an empty
    ''' string returned, so a failed read looks the same as an empty value.
    ''' </summary>
    Public Function GetCSSValue(ByVal CSSName As String) As String

        Dim strCSSVal As String = ""

        Try
            strCSSVal = m_oACDBBatch.CustomStorageString(CSSName)
            Return strCSSVal
        Catch ex As Exception

        End Try

        Return strCSSVal

    End Function

    ''' <summary>
    ''' A failed write is logged and not rethrown, so callers carry on without learning of it.
    ''' </summary>
    Public Sub SetCSSValue(ByVal CSSName As String, ByVal Value As String)
        Try
            BatchLogger.LogDebug("ACBatch", "SetCSSValue", String.Format("Set CustomStorageString of batch with given name. CSSName: {0};Value: {1}", CSSName, Value))
            m_oACDBBatch.CustomStorageString(CSSName) = Value
        Catch ex As Exception
            BatchLogger.LogError("ACBatch", "SetCSSValue", String.Format("Error: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Returns the ModuleID of the module just before m_ModuleID in element order: with Scan,
    ''' Validation, Export and current Validation the result is "Scan". The first module yields an
    ''' empty string, and a current ID not in the list yields the last module's ID.
    ''' </summary>
    Public Function GetPreviousQueue() As String

        BatchLogger.LogDebug("ACBatch", "GetPreviousQueue", "Get previous queue")
        Dim sPreviousModuleName As String = String.Empty

        For Each oModule As ACBatchModule In m_oBatchModules
            If oModule.ModuleID = m_ModuleID Then
                'Current Module found so return the previous one
                Exit For
            Else
                sPreviousModuleName = oModule.ModuleID
            End If
        Next

        Return sPreviousModuleName
    End Function

    ''' <summary>
    ''' An empty value gives False; otherwise the value must pass CInt, so "0" gives False, "1" or
    ''' "-5" gives True, and a value CInt cannot convert gives False because the exception is
    ''' swallowed.
    ''' </summary>
    Public Function CSSValueIsTrue(ByVal CSSName As String) As Boolean

        BatchLogger.LogDebug("ACBatch", "CSSValueIsTrue", "Get CustomStorageString value")

        Dim strCSSVal As String
        Dim bCSS As Boolean = False

        strCSSVal = GetCSSValue(CSSName)
        If Len(strCSSVal) > 0 Then
            Try
                If CInt(strCSSVal) = 0 Then
                    ' Value of CSS is False.
                Else
                    ' Value of CSS is True.
                    bCSS = True
                End If
            Catch ex As Exception

            End Try

        End If


        Return bCSS

    End Function

#End Region

#Region "Folders and Documents group"

    ''' <summary>
    ''' Creates the element through CreateChildFolderElement, wraps it using the flat folder count
    ''' before the add as internal index, and appends it at the end of both the flat index and the
    ''' root-folder list.
    ''' </summary>
    Public Function CreateChildFolder(ByVal GUID As String) As ACFolder

        BatchLogger.LogDebug("ACBatch", "CreateChildFolder", String.Format("Creating a child folder in the batch - GUID: {0}", GUID))

        Dim oFolderElem As IACDataElement = CreateChildFolderElement(GUID)

        Dim oACFolder As ACFolder = InternalCreateFolder(oFolderElem, m_IndexedFolderList.Count, Me)

        m_IndexedFolderList.Add(oACFolder)
        m_FolderList.Add(oACFolder)

        Return oACFolder

    End Function

    ''' <summary>
    ''' Creates a Folder element under the batch's Folders element, with a GUID formatted by
    ''' GuidConverter.FormatForCapture when one is given and through CreateChildElement when it is
    ''' empty.
    ''' </summary>
    Friend Function CreateChildFolderElement(ByVal GUID As String) As IACDataElement
        BatchLogger.LogDebug("ACBatch", "CreateChildFolderElement", String.Format("Creating a folder element on batch level, GUID: {0}", GUID))

        Dim oFolderElement As IACDataElement

        If (Not SupportsReporting) OrElse (String.IsNullOrEmpty(GUID)) Then
            BatchLogger.LogDebug("ACBatch", "CreateChildFolderElement", "Batch does not support reporting")

            BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Get folder element by name", MethodStartEnd.Start)
            Dim oFoldersElement As IACDataElement = m_oBatchElement.FindChildElementByName("Folders")
            BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Get folder element by name", MethodStartEnd.End)

            If oFoldersElement Is Nothing Then
                BatchLogger.LogDebug("ACBatch", "CreateChildFolderElement", "Folder element is null")

                BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Get folder element by name", MethodStartEnd.Start)
                m_oBatchElement.CreateChildElement("Folder")
                oFoldersElement = m_oBatchElement.FindChildElementByName("Folders")
                BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Get folder element by name", MethodStartEnd.End)
            End If

            oFolderElement = oFoldersElement.CreateChildElement("Folder")

        Else
            BatchLogger.LogDebug("ACBatch", "CreateChildFolderElement", "Batch supports reporting")

            BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Get folder element by name", MethodStartEnd.Start)
            Dim oFoldersElement As IACDataElement = m_oBatchElement.FindChildElementByName("Folders")
            BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Get folder element by name", MethodStartEnd.End)

            If oFoldersElement Is Nothing Then
                BatchLogger.LogDebug("ACBatch", "CreateChildFolderElement", "Folder element is null")

                BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Get folder element by name", MethodStartEnd.Start)
                m_oBatchElement.CreateChildElement("Folder")
                oFoldersElement = m_oBatchElement.FindChildElementByName("Folders")
                BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Get folder element by name", MethodStartEnd.End)
            End If

            BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Create child element", MethodStartEnd.Start)
            GUID = GuidConverter.FormatForCapture(GUID)
            oFolderElement = oFoldersElement.CreateChildElement2("Folder", GUID)
            BatchLogger.LogInformation("ACBatch", "CreateChildFolderElement", "Create child element", MethodStartEnd.End)
        End If

        Return oFolderElement
    End Function


    ''' <summary>
    ''' Only unlinks the object from the root-level list; its data element and its entry in the flat
    ''' index stay. A document not in the list is ignored.
    ''' </summary>
    Public Sub RemoveDocumentFromList(ByVal oACDocument As ACDocument)
        BatchLogger.LogDebug("ACBatch", "RemoveDocumentFromList", String.Format("Removing the document object from internal list, DocGUID: {0}", oACDocument.DocumentGUID))

        If m_DocumentList.Contains(oACDocument) Then m_DocumentList.Remove(oACDocument)
    End Sub

    ''' <summary>
    ''' nInsertIndex is 1-based and must lie between 1 and Count + 1: above Count the element moves
    ''' to the end of Documents and the object is appended, otherwise it moves ahead of the document
    ''' now at that position. The document is not removed from a list it already belongs to, so
    ''' callers detach it first; the flat index is left unchanged.
    ''' </summary>
    Public Sub InsertDocument(ByVal oACDocument As ACDocument, ByVal nInsertIndex As Integer)

        BatchLogger.LogDebug("ACBatch", "InsertDocument", String.Format("Inserting a document GUID: {0} at the position: {1}", oACDocument.DocumentGUID, nInsertIndex))

        Dim oDocumentsElement As IACDataElement = m_oBatchElement.FindChildElementByName("Documents")

        If nInsertIndex > m_DocumentList.Count Then
            BatchLogger.LogDebug("ACBatch", "InsertDocument", String.Format("Moving document to back"))
            oACDocument.DataElement.MoveToBack(oDocumentsElement)
        Else
            Dim oBeforeDoc As IACDataElement = m_DocumentList(nInsertIndex - 1).DataElement
            BatchLogger.LogDebug("ACBatch", "InsertDocument", String.Format("Moving document before"))

            oACDocument.DataElement.MoveElementBefore(oBeforeDoc)
        End If
        m_DocumentList.Insert(nInsertIndex - 1, oACDocument)
        oACDocument.ParentFolder = Nothing
    End Sub

    ''' <summary>
    ''' oBeforeACDoc must be in the root list; its current index is given to the new document, so
    ''' the new one lands directly ahead of it in both the element tree and the list.
    ''' </summary>
    Public Sub InsertDocument(ByVal oACDocument As ACDocument, ByVal oBeforeACDoc As ACDocument)

        BatchLogger.LogDebug("ACBatch", "InsertDocument", String.Format("Inserting a document with GUID: {0} before another document with GUID: {1}", oACDocument.DocumentGUID, oBeforeACDoc.DocumentGUID))

        Dim oDocumentsElement As IACDataElement = m_oBatchElement.FindChildElementByName("Documents")

        Dim oBeforeDoc As IACDataElement = oBeforeACDoc.DataElement
        oACDocument.DataElement.MoveElementBefore(oBeforeDoc)

        Dim nInsertIndex As Integer = m_DocumentList.IndexOf(oBeforeACDoc)
        m_DocumentList.Insert(nInsertIndex, oACDocument)
        oACDocument.ParentFolder = Nothing
    End Sub

    ''' <summary>
    ''' nToIndex is the 1-based position the document should hold afterwards. When the document
    ''' already sits above the target, its own removal shifts later entries up, so the element it
    ''' must precede is one slot further on. In A, B, C, D, moving A to 3 places it before D (index
    ''' 3), removes A and inserts at index 2, giving B, C, A, D; moving D to 1 goes before A, giving
    ''' D, A, B, C.
    ''' </summary>
    Public Sub MoveDocument(ByVal oACDocument As ACDocument, ByVal nToIndex As Integer)

        BatchLogger.LogDebug("ACBatch", "MoveDocument", "Move document", MethodStartEnd.Start)

        Dim nDocIndex As Integer
        Dim nAddToIndex As Integer
        BatchLogger.LogDebug("ACBatch", "MoveDocument", String.Format("Document GUID: {0}; Index: {1}", oACDocument.DocumentGUID, nToIndex))

        If m_DocumentList.Contains(oACDocument) AndAlso m_DocumentList.IndexOf(oACDocument) < nToIndex - 1 Then
            nAddToIndex = nToIndex
        Else
            nAddToIndex = nToIndex - 1
        End If

        If nAddToIndex + 1 > m_DocumentList.Count Then
            BatchLogger.LogInformation("ACBatch", "MoveDocument", "Find child element by name")

            Dim oDocumentsElement As IACDataElement = m_oBatchElement.FindChildElementByName("Documents")

            BatchLogger.LogInformation("ACBatch", "MoveDocument", "Move document to back")

            oACDocument.DataElement.MoveToBack(oDocumentsElement)
            nDocIndex = m_DocumentList.Count
        Else
            Dim oPageBefore As IACDataElement = m_DocumentList(nAddToIndex).DataElement
            BatchLogger.LogInformation("ACBatch", "MoveDocument", "Move before document")

            oACDocument.DataElement.MoveElementBefore(oPageBefore)
            nDocIndex = nToIndex - 1
        End If

        BatchLogger.LogDebug("ACBatch", "MoveDocument", "Remove document from parent folder's document list")

        ' A document not in the root list is taken from its parent folder's list, so it must have
        ' a parent folder at this point.
        If m_DocumentList.Contains(oACDocument) Then
            m_DocumentList.Remove(oACDocument)
        Else
            oACDocument.ParentFolder.RemoveDocumentFromList(oACDocument)
        End If

        BatchLogger.LogDebug("ACBatch", "MoveDocument", "Add document to local document list")

        ' Reached for moves to the end: moving A to 4 in A, B, C, D sends the element to the back
        ' and sets index 4, which after the removal is at least the remaining count of 3, so the
        ' object is appended.
        If nDocIndex >= m_DocumentList.Count Then
            m_DocumentList.Add(oACDocument)
        Else
            m_DocumentList.Insert(nDocIndex, oACDocument)
        End If

        BatchLogger.LogDebug("ACBatch", "MoveDocument", "Remove parent folder of document")

        ' Root-level documents carry no parent folder; Refresh then runs on the document at its
        ' new place.
        oACDocument.ParentFolder = Nothing

        oACDocument.Refresh()

        BatchLogger.LogDebug("ACBatch", "MoveDocument", String.Format("Refresh the document, DocGUID: {0}", oACDocument.DocumentGUID))

        BatchLogger.LogDebug("ACBatch", "MoveDocument", "Move document", MethodStartEnd.End)
    End Sub

    Public Sub MoveDocument(ByVal oACDocument As ACDocument, ByVal oBeforeACDocument As ACDocument)

        ' IndexOf plus 1 turns the target's 0-based index into a 1-based position: moving A before
        ' C in A, B, C, D gives 3, the rule below lowers it to 2, and MoveDocument(A, 2) yields B,
        ' A, C, D.
        Dim nInsertIndex As Integer = m_DocumentList.IndexOf(oBeforeACDocument) + 1
        ' A document above it in this list ends one slot earlier, as its own removal shifts
        ' oBeforeACDocument up by one.
        If m_DocumentList.Contains(oACDocument) AndAlso m_DocumentList.IndexOf(oACDocument) < nInsertIndex - 1 Then
            nInsertIndex -= 1
        End If
        MoveDocument(oACDocument, nInsertIndex)

    End Sub

    ''' <summary>
    ''' Only unlinks the folder from the root-level list; its data element and flat-index entry
    ''' stay, and an absent folder is ignored.
    ''' </summary>
    Public Sub RemoveFolderFromList(ByVal oACFolder As ACFolder)
        BatchLogger.LogDebug("ACBatch", "LogInformation", String.Format("Removing the folder object from the internal list of the batch, FolderGUID: {0}", oACFolder.FolderGUID))

        If m_FolderList.Contains(oACFolder) Then m_FolderList.Remove(oACFolder)
    End Sub

    ''' <summary>
    ''' Same placement rules as InsertDocument by index, with nInsertIndex between 1 and Count + 1;
    ''' afterwards the folder is detached from any parent and RefreshDataElement receives its
    ''' 1-based position.
    ''' </summary>
    Public Sub InsertFolder(ByVal oACFolder As ACFolder, ByVal nInsertIndex As Integer)

        BatchLogger.LogDebug("ACBatch", "InsertFolder", "Insert folder at the specified position", MethodStartEnd.Start)

        BatchLogger.LogInformation("ACBatch", "InsertFolder", "Find child element by name")

        Dim oFoldersElement As IACDataElement = m_oBatchElement.FindChildElementByName("Folders")

        If nInsertIndex > m_FolderList.Count Then
            BatchLogger.LogInformation("ACBatch", "InsertFolder", "Move document to back")
            oACFolder.DataElement.MoveToBack(oFoldersElement)
        Else
            Dim oBeforeACFolder As IACDataElement = m_FolderList(nInsertIndex - 1).DataElement

            BatchLogger.LogInformation("ACBatch", "InsertFolder", "Move before document")
            oACFolder.DataElement.MoveElementBefore(oBeforeACFolder)
        End If
        m_FolderList.Insert(nInsertIndex - 1, oACFolder)
        oACFolder.ParentFolder = Nothing
        oACFolder.RefreshDataElement(nInsertIndex)

        BatchLogger.LogDebug("ACBatch", "InsertFolder", "Insert folder at the specified position", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Moves the element ahead of oBeforeACFolder, detaches the folder from whichever list holds
    ''' it, and only then looks up oBeforeACFolder's index, so the removal cannot shift the insert
    ''' position. oBeforeACFolder must be in the root list.
    ''' </summary>
    Public Sub MoveFolder(ByVal oACFolder As ACFolder, ByVal oBeforeACFolder As ACFolder)

        BatchLogger.LogDebug("ACBatch", "MoveFolder", "Move folder on batch level before given folder", MethodStartEnd.Start)

        BatchLogger.LogDebug("ACBatch", "MoveFolder", "Find child element by name")

        Dim oFoldersElement As IACDataElement = m_oBatchElement.FindChildElementByName("Folders")

        Dim oBeforeACFolderLocal As IACDataElement = oBeforeACFolder.DataElement
        BatchLogger.LogInformation("ACBatch", "MoveFolder", "Move folder before selected folder")
        oACFolder.DataElement.MoveElementBefore(oBeforeACFolderLocal)

        BatchLogger.LogDebug("ACBatch", "MoveFolder", "Remove folder from source parent folder list")

        If m_FolderList.Contains(oACFolder) Then
            m_FolderList.Remove(oACFolder)
        Else
            oACFolder.ParentFolder.RemoveFolderFromList(oACFolder)
        End If

        BatchLogger.LogDebug("ACBatch", "MoveFolder", "Insert folder to folder list of batch")

        Dim nInsertIndex As Integer = m_FolderList.IndexOf(oBeforeACFolder)
        m_FolderList.Insert(nInsertIndex, oACFolder)
        oACFolder.ParentFolder = Nothing

        Dim oACFolderNewIndex As Integer = m_FolderList.IndexOf(oACFolder) + 1
        oACFolder.RefreshDataElement(oACFolderNewIndex)

        BatchLogger.LogDebug("ACBatch", "MoveFolder", "Move folder on batch level before given folder", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Deleted folders are left where they are, and a folder already at nToIndex returns early.
    ''' Otherwise the arithmetic matches MoveDocument by index: in F1, F2, F3, moving F1 to 2 places
    ''' its element before F3 and inserts at index 1 after removal, giving F2, F1, F3.
    ''' </summary>
    Public Sub MoveFolder(ByVal oACFolder As ACFolder, ByVal nToIndex As Integer)

        BatchLogger.LogDebug("ACBatch", "MoveFolder", "Move folder on batch level to given position", MethodStartEnd.Start)

        If Not oACFolder.IsDeleted Then

            'check if move operation is needed at all
            If m_FolderList.Contains(oACFolder) AndAlso m_FolderList.IndexOf(oACFolder) = nToIndex - 1 Then
                BatchLogger.LogDebug("ACBatch", "MoveFolder", "No change of position required")
                Exit Sub
            End If

            BatchLogger.LogDebug("ACBatch", "MoveFolder", "Calculate the index of the folder in the internal collection")

            Dim nFolderIndex As Integer
            Dim nAddToIndex As Integer

            If m_FolderList.Contains(oACFolder) AndAlso m_FolderList.IndexOf(oACFolder) < nToIndex - 1 Then
                nAddToIndex = nToIndex
            Else
                nAddToIndex = nToIndex - 1
            End If

            If nAddToIndex + 1 > m_FolderList.Count Then
                Dim oFoldersElement As IACDataElement = m_oBatchElement.FindChildElementByName("Folders")
                BatchLogger.LogInformation("ACBatch", "MoveFolder", "Move folder to back")
                oACFolder.DataElement.MoveToBack(oFoldersElement)
                nFolderIndex = m_FolderList.Count
            Else
                Dim oPageBefore As IACDataElement = m_FolderList(nAddToIndex).DataElement
                BatchLogger.LogInformation("ACBatch", "MoveFolder", "Move folder to front")
                oACFolder.DataElement.MoveElementBefore(oPageBefore)
                nFolderIndex = nToIndex - 1
            End If

            BatchLogger.LogDebug("ACBatch", "MoveFolder", "Remove folder from source folder list")

            If m_FolderList.Contains(oACFolder) Then
                m_FolderList.Remove(oACFolder)
            Else
                oACFolder.ParentFolder.RemoveFolderFromList(oACFolder)
            End If

            BatchLogger.LogDebug("ACBatch", "MoveFolder", "Insert folder to folder list of batch")
            If nFolderIndex >= m_FolderList.Count Then
                m_FolderList.Add(oACFolder)
            Else
                m_FolderList.Insert(nFolderIndex, oACFolder)
            End If

            oACFolder.ParentFolder = Nothing

            Dim oACFolderNewIndex As Integer = m_FolderList.IndexOf(oACFolder) + 1
            oACFolder.RefreshDataElement(oACFolderNewIndex)

            BatchLogger.LogDebug("ACBatch", "MoveFolder", "Move folder on batch level to given position", MethodStartEnd.End)
        End If

    End Sub

    ''' <summary>
    ''' oBeforeACFolder must be in the root list; the new folder takes its index, is detached from
    ''' any parent and is told its 1-based position.
    ''' </summary>
    Public Sub InsertFolder(ByVal oACFolder As ACFolder, ByVal oBeforeACFolder As ACFolder)

        BatchLogger.LogDebug("ACBatch", "InsertFolder", "Insert folder at root level at specified position", MethodStartEnd.Start)

        BatchLogger.LogInformation("ACBatch", "InsertFolder", "Find child folder element by name")

        Dim oFoldersElement As IACDataElement = m_oBatchElement.FindChildElementByName("Folders")

        Dim oBeforeACFolderLocal As IACDataElement = oBeforeACFolder.DataElement
        BatchLogger.LogInformation("ACBatch", "InsertFolder", "Move folder before specified position")
        oACFolder.DataElement.MoveElementBefore(oBeforeACFolderLocal)

        Dim nInsertIndex As Integer = m_FolderList.IndexOf(oBeforeACFolder)
        m_FolderList.Insert(nInsertIndex, oACFolder)
        oACFolder.ParentFolder = Nothing
        oACFolder.RefreshDataElement(nInsertIndex + 1)

        BatchLogger.LogDebug("ACBatch", "InsertFolder", "Insert folder at root level at specified position", MethodStartEnd.End)
    End Sub

#End Region

#Region "Initialize Batch Structure"
    ''' <summary>
    ''' With no folder element the batch-level Documents element is used; the result holds that
    ''' element's Document children.
    ''' </summary>
    Private Function GetDocuments(Optional ByVal oFolder As IACDataElement = Nothing) As IACDataElementCollection
        'Helper function
        'Get collection of all documents in the given batch
        'oFolder may be Nothing
        BatchLogger.LogDebug("ACBatch", "GetDocuments", "Return collection of all documents in the given batch", MethodStartEnd.Start)

        Dim oDocumentElements As IACDataElementCollection
        Dim oElement As IACDataElement

        If oFolder Is Nothing Then
            oElement = m_oBatchElement.FindChildElementByName("Documents")
        Else
            oElement = oFolder.FindChildElementByName("Documents")
        End If

        BatchLogger.LogDebug("ACBatch", "GetDocuments", "Return collection of all documents in the given batch", MethodStartEnd.End)
        oDocumentElements = oElement.FindChildElementsByName("Document")
        Return oDocumentElements
    End Function

    ''' <summary>
    ''' An exception while finding the Folders element yields Nothing, which InitializeFolders
    ''' treats as having no folders.
    ''' </summary>
    Private Function GetFolders(Optional ByVal oFolder As IACDataElement = Nothing) As IACDataElementCollection
        'Helper function
        'Get collection of all folders in the given batch
        'oFolder may be Nothing
        BatchLogger.LogDebug("ACBatch", "GetFolders", "Return collection of all folders in the given batch", MethodStartEnd.Start)

        Dim oFolderElements As IACDataElementCollection
        Dim oElement As IACDataElement

        If oFolder Is Nothing Then
            Try
                oElement = m_oBatchElement.FindChildElementByName("Folders")
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Try
                oElement = oFolder.FindChildElementByName("Folders")
            Catch ex As Exception
                Return Nothing
            End Try
        End If

        BatchLogger.LogDebug("ACBatch", "GetFolders", "Return collection of all folders in the given batch", MethodStartEnd.End)
        oFolderElements = oElement.FindChildElementsByName("Folder")

        Return oFolderElements

    End Function

    ''' <summary>
    ''' Keeps modules in element order, which IsLastModule, PartialBatchRelease and GetPreviousQueue
    ''' rely on for their before and after decisions.
    ''' </summary>
    Private Sub InitializeBatchModules()
        BatchLogger.LogDebug("ACBatch", "InitializeBatchModules", "Initialize batch modules", MethodStartEnd.Start)

        m_oBatchModules = New List(Of ACBatchModule)

        Dim oBatchModuleElements As IACDataElementCollection = m_oBatchElement.FindChildElementByName("BatchModules").FindChildElementsByName("BatchModule")
        Dim oBatchModuleElement As IACDataElement

        For nCount As Integer = 1 To oBatchModuleElements.Count
            oBatchModuleElement = oBatchModuleElements(nCount)
            m_oBatchModules.Add(New ACBatchModule(oBatchModuleElement))
        Next

        BatchLogger.LogDebug("ACBatch", "InitializeBatchModules", "Initialize batch modules", MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' Each field is stored under ACBatchField.Name, the key the by-name ACBatchField property
    ''' looks up.
    ''' </summary>
    Private Sub InitializeBatchFields()
        BatchLogger.LogDebug("ACBatch", "InitializeBatchFields", "Initialize batch fields", MethodStartEnd.Start)

        m_BatchFieldList = New DiagnosticSortedList(Of String, ACBatchField)
        Dim oBatchFieldElements As IACDataElementCollection = m_oBatchElement.FindChildElementByName("BatchFields").FindChildElementsByName("BatchField")
        Dim oBatchFieldElement As IACDataElement

        For nCount As Integer = 1 To oBatchFieldElements.Count
            oBatchFieldElement = oBatchFieldElements(nCount)
            Dim ofield As New ACBatchField(oBatchFieldElement)
            m_BatchFieldList.Add(ofield.Name, ofield)
        Next

        BatchLogger.LogDebug("ACBatch", "InitializeBatchFields", "Initialize batch fields", MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' History entries keep element order; OperatorUserID reads the last one.
    ''' </summary>
    Private Sub InitializeBatchHistoryEntries()

        BatchLogger.LogDebug("ACBatch", "InitializeBatchHistoryEntries", "Initialize batch history entries", MethodStartEnd.Start)

        m_BatchHistoryEntryList = New List(Of ACBatchHistoryEntry)
        Dim oBatchHistoryEntryElements As IACDataElementCollection = m_oBatchElement.FindChildElementByName("BatchHistoryEntries").FindChildElementsByName("BatchHistoryEntry")
        Dim oBatchHistoryEntriesElement As IACDataElement

        For nCount As Integer = 1 To oBatchHistoryEntryElements.Count
            oBatchHistoryEntriesElement = oBatchHistoryEntryElements(nCount)
            Dim objHistoryEntry As New ACBatchHistoryEntry(oBatchHistoryEntriesElement)
            m_BatchHistoryEntryList.Add(objHistoryEntry)
        Next

        BatchLogger.LogDebug("ACBatch", "InitializeBatchHistoryEntries", "Initialize batch history entries", MethodStartEnd.End)

    End Sub

#Region "Pages"
    ''' <summary>
    ''' Replaces m_PageList with a new list built from the Page elements in order, with page numbers
    ''' starting at 1; a Nothing collection leaves the list empty.
    ''' </summary>
    Private Sub InitializePages()
        BatchLogger.LogDebug("ACBatch", "InitializePages", "Initialize pages", MethodStartEnd.Start)

        Dim nPage As Integer
        Dim oPagesElement As IACDataElementCollection = m_oBatchElement.FindChildElementByName("Pages").FindChildElementsByName("Page")
        Dim oPageElement As IACDataElement

        m_PageList = New List(Of ACPage)

        If Not oPagesElement Is Nothing Then
            For nPage = 1 To oPagesElement.Count
                oPageElement = oPagesElement(nPage)
                Dim objPage As ACPage = InternalCreatePage(oPageElement, nPage)
                m_PageList.Add(objPage)
            Next
        End If

        BatchLogger.LogDebug("ACBatch", "InitializePages", "Initialize pages", MethodStartEnd.End)
    End Sub

    Private Sub RefreshLoosePages()
        BatchLogger.LogDebug("ACBatch", "RefreshLoosePages", "Refresh loose pages", MethodStartEnd.None)
        InitializePages()
    End Sub
#End Region

#Region "Documents"
    ''' <summary>
    ''' Rebuilds only documents: afterwards the flat list holds root documents alone until
    ''' InitializeFolders runs again, as it does in Refresh.
    ''' </summary>
    Public Sub RefreshBatchDocuments()
        BatchLogger.LogDebug("ACBatch", "RefreshBatchDocuments", "Refresh batch documents", MethodStartEnd.None)
        InitializeDocuments()
    End Sub

    ''' <summary>
    ''' Released documents land in neither list; each other root document is appended to both the
    ''' root list and the flat index. InternalCreateDocument receives the flat count so far, so a
    ''' skipped released document leaves no gap. With UniqueIdAvailable set, GenerateUniqueID runs
    ''' for every element read, released or not.
    ''' </summary>
    Private Sub InitializeDocuments()
        BatchLogger.LogDebug("ACBatch", "InitializeDocuments", "Initialize documents", MethodStartEnd.Start)

        m_DocumentList = New List(Of ACDocument)
        m_IndexedDocumentList = New List(Of ACDocument)

        Dim oDocumentElements As IACDataElementCollection = GetDocuments()
        Dim oDocumentElement As IACDataElement

        If Not oDocumentElements Is Nothing Then
            For nDocument As Integer = 1 To oDocumentElements.Count
                oDocumentElement = oDocumentElements(nDocument)
                Dim objACDoc As ACDocument = InternalCreateDocument(oDocumentElement, m_IndexedDocumentList.Count, Me)

                ' The document unique ID may already be set (in the case of a split). If not, we create it now.
                If UniqueIdAvailable Then
                    objACDoc.GenerateUniqueID()
                End If

                If Not objACDoc.Released Then
                    m_DocumentList.Add(objACDoc)
                    m_IndexedDocumentList.Add(objACDoc)
                End If
            Next nDocument
        End If

        BatchLogger.LogDebug("ACBatch", "InitializeDocuments", "Initialize documents", MethodStartEnd.End)

    End Sub
#End Region

#Region "Folders"
    ''' <summary>
    ''' For each top-level folder, the folder enters the flat folder index, then every descendant
    ''' from GetAllFolders does, each given its 0-based position; the folder then joins
    ''' m_FolderList, and its documents from GetAllDocuments are appended to the flat document index
    ''' after the root documents. Root documents D1, D2 and a folder holding D3 give flat indexes 0,
    ''' 1 and 2.
    ''' </summary>
    Private Sub InitializeFolders()
        BatchLogger.LogDebug("ACBatch", "InitializeFolders", "Initialize folders", MethodStartEnd.Start)

        ' Reset the collection
        m_FolderList = New List(Of ACFolder)
        m_IndexedFolderList = New List(Of ACFolder)

        ' The batch element is passed explicitly, which reaches the same Folders element as
        ' GetFolders' default.
        Dim oFolderElements As IACDataElementCollection = GetFolders(m_oBatchElement)
        Dim oFolderElement As IACDataElement
        If Not oFolderElements Is Nothing Then
            For nFolder As Integer = 1 To oFolderElements.Count
                oFolderElement = oFolderElements(nFolder)
                Dim objACFolder As ACFolder = InternalCreateFolder(oFolderElement, m_IndexedFolderList.Count, Me)
                m_IndexedFolderList.Add(objACFolder)

                ' Now read my child folders recursively.
                Dim oSubFolders As List(Of ACFolder) = objACFolder.GetAllFolders()
                If Not oSubFolders Is Nothing Then
                    For i As Integer = 0 To (oSubFolders.Count - 1)
                        Dim oSubFolder As ACFolder = oSubFolders(i)
                        m_IndexedFolderList.Add(oSubFolder)
                        oSubFolder.SetInternalIndex(m_IndexedFolderList.Count - 1)
                    Next
                End If
                m_FolderList.Add(objACFolder)

                Dim oSubDocs As List(Of ACDocument) = objACFolder.GetAllDocuments()
                If Not oSubDocs Is Nothing Then
                    For i As Integer = 0 To (oSubDocs.Count - 1)
                        Dim oSubDoc As ACDocument = oSubDocs(i)
                        m_IndexedDocumentList.Add(oSubDoc)
                        oSubDoc.SetInternalIndex(m_IndexedDocumentList.Count - 1)
                    Next
                End If
            Next
        End If

        BatchLogger.LogDebug("ACBatch", "InitializeFolders", "Initialize folders", MethodStartEnd.End)

    End Sub
#End Region

#End Region

#Region "Public Batch Methods"
    ''' <summary>
    ''' Completely refreshes the batch structure.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Refresh()
        ' Rebuilds pages, documents and folders in the same order as InitBatchStructure; fields,
        ' history, modules and the UniqueID flag keep their current state.
        BatchLogger.LogDebug("ACBatch", "Refresh", "Refresh pages, documents and folders recursively", MethodStartEnd.Start)

        'Refresh content of batch
        InitializePages()
        InitializeDocuments()
        InitializeFolders()

        BatchLogger.LogDebug("ACBatch", "Refresh", "Refresh pages, documents and folders recursively", MethodStartEnd.End)

    End Sub
#End Region
End Class
