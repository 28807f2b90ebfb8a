' Wraps one batch's runtime XML tree, read through DBLiteOpt data elements, as an object model of
' batch fields, history entries, loose pages, documents, folders and batch modules. The
' constructor caches the Batch element's attributes, and InitBatchStructure must then run to build
' the lists that most members read. Subclasses supply the page, document and folder wrappers
' through the three MustOverride factories. Edits such as adding pages, splitting, moving or
' inserting documents and folders reorder the XML elements first and then mirror that order in the
' in-memory lists. Statistics counters accumulate in memory until UpdateStatistics writes them to
' the batch element, and Dispose releases the COM objects and the child wrappers.
#Region "Imports"

Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections.Generic

Imports Galtarix.AC7.BatchData.modXML
Imports Galtarix.AC7.BatchData.modMisc
Imports Galtarix.AC7.BatchDef


Imports ACDB = Galtarix.KC8.DBLite
Imports ACDB10 = Galtarix.KC10.DBLite
Imports DBLiteOpt = Galtarix.KC8.DBLiteOpt
imports Galtarix.Shared

#End Region

#Region "Enums & Structures"

#End Region

''' <summary>
''' Holds two views of its contents: batch-level lists that follow the child order of the Batch
''' element's Folders and Documents elements, and indexed lists that flatten folders and the
''' documents inside them so each object has a 0-based internal index.
''' </summary>
Public MustInherit Class ACBatch
    Implements IDisposable

#Region "XML & Validation constants"

    ''' <summary>
    ''' XML_Name is the child of the root element that both the constructor and RejectAllDocuments
    ''' look up to find the batch element.
    ''' </summary>
    Public Const XML_Name As String = "Batch"
    Public Const XML_Collection As String = "Batches"

    ''' <summary>
    ''' Attribute names read by the constructor; the statistics names are written back by
    ''' UpdateStatistics and Priority by the Priority setter.
    ''' </summary>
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
    Public Const ATTRIBVAL_PagesScanned As String = "PagesScanned"
    Public Const ATTRIBVAL_PagesDeleted As String = "PagesDeleted"
    Public Const ATTRIBVAL_DocumentsCreated As String = "DocumentsCreated"
    Public Const ATTRIBVAL_DocumentsDeleted As String = "DocumentsDeleted"
    Public Const ATTRIBVAL_ChangedFormTypes As String = "ChangedFormTypes"
    Public Const ATTRIBVAL_PagesReplaced As String = "PagesReplaced"

#End Region

#Region "Fields"

    ''' <summary>
    ''' m_oKC10Batch is the same batch cast to the ACDB10 type and stays Nothing unless
    ''' AscentInfo.KC10OrGreater was true at construction, in which case SetReserved01Flag does
    ''' nothing.
    ''' </summary>
    Private m_oACDBBatch As ACDB.Batch
    Private m_oKC10Batch As ACDB10.Batch
    ''' <summary>
    ''' The root element is extracted from the batch at construction; the batch element is its child
    ''' named XML_Name and is the parent of the Pages, Documents, Folders, BatchFields,
    ''' BatchHistoryEntries and BatchModules elements used below.
    ''' </summary>
    Private m_oRootElement As DBLiteOpt.ACDataElement
    Private m_oBatchElement As DBLiteOpt.ACDataElement

    '* XML Batch attributes

    '* we hold the attributes as private members
    '* and we'll expose these members as properties
    Private m_Name As String
    ''' <summary>
    ''' Parsed with CInt in the constructor, so a missing or non-numeric attribute makes
    ''' construction throw.
    ''' </summary>
    Private m_ExternalBatchID As Integer
    Private m_BatchClassName As String
    Private m_ModuleID As String
    Private m_CreationUserID As String
    Private m_CreationSiteName As String
    Private m_CreationDateTime As String
    Private m_ImageDirectory As String
    Private m_Priority As Integer
    Private m_BatchGUID As String
    ''' <summary>
    ''' Fields are keyed by field name; ACBatchField(Integer) reads the values by 1-based position.
    ''' </summary>
    Private m_BatchFieldList As DiagnosticSortedList(Of String, ACBatchField)
    ''' <summary>
    ''' Kept in XML order; OperatorUserID reads the last entry.
    ''' </summary>
    Private m_BatchHistoryEntryList As List(Of ACBatchHistoryEntry)

    ''' <summary>
    ''' In the indexed lists each object's internal index equals its 0-based position there.
    ''' m_FolderList and m_DocumentList hold only objects directly under the batch element, in XML
    ''' order.
    ''' </summary>
    Private m_IndexedFolderList As New List(Of ACFolder)
    Private m_IndexedDocumentList As New List(Of ACDocument)
    Private m_FolderList As New List(Of ACFolder)
    Private m_DocumentList As New List(Of ACDocument)
    ''' <summary>
    ''' Nothing until InitializePages runs, and rebuilt with new ACPage objects each time it does.
    ''' </summary>
    Private m_PageList As List(Of ACPage)

    '* Batch Setup
    Private m_oBatchSetup As ACSetup

    '* Collection of Batch Modules
    Private m_oBatchModules As List(Of ACBatchModule)

    '* Statistics data
    Private m_nPagesScanned As Integer = 0
    ''' <summary>
    ''' Counters start at zero per instance and grow only through the Increment methods;
    ''' UpdateStatistics writes only the nonzero ones.
    ''' </summary>
    Private m_nPagesDeleted As Integer = 0
    Private m_nDocumentsCreated As Integer = 0
    Private m_nDocumentsDeleted As Integer = 0
    Private m_nChangedFormTypes As Integer = 0
    Private m_nPagesReplaced As Integer = 0

    ''' <summary>
    ''' Image directory plus a subfolder built from the external batch ID, computed once in the
    ''' constructor.
    ''' </summary>
    Private m_sBatchImagePath As String
    Private m_sCaptureAppTitle As String = String.Empty
    ''' <summary>
    ''' Bits accumulated by SetReserved01Flag, starting at zero for each instance.
    ''' </summary>
    Private m_reservedFlag As Short
    ''' <summary>
    ''' Set by InitBatchStructure; controls UniqueID stamping in CreateDocumentElement and in
    ''' InitializeDocuments.
    ''' </summary>
    Private m_uniqueIdAvailable As Boolean

#End Region

    ''' <summary>
    ''' Factories supplied by subclasses: nPageNumber is the page's 1-based position among loose
    ''' pages, and nInternalIndex is the 0-based position the new object takes in the matching
    ''' indexed list.
    ''' </summary>
    Public MustOverride Function InternalCreatePage(ByVal oPageElement As DBLiteOpt.ACDataElement, ByVal nPageNumber As Integer) As ACPage

    Public MustOverride Function InternalCreateDocument(ByVal oDocumentElement As DBLiteOpt.ACDataElement,
                                                        ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACDocument

    Public MustOverride Function InternalCreateFolder(ByVal oFolderElement As DBLiteOpt.ACDataElement,
                                                      ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACFolder

    ''' <summary>
    ''' Shared so that rejection can run on a bare ACDB.Batch without building an ACBatch; it works
    ''' on the XML directly, starting at the batch element and descending through folders.
    ''' </summary>
    Public Shared Sub RejectAllDocuments(ByVal sRejectionNote As String, ByVal oActiveBatch As ACDB.Batch)
        Dim oRootElement As DBLiteOpt.ACDataElement
        Dim oBatchElement As DBLiteOpt.ACDataElement

        oRootElement = oActiveBatch.ExtractRuntimeACDataElement(0)
        oBatchElement = oRootElement.FindChildElementByName(XML_Name)
        InternalRejectAllDocumentsInFolder(oBatchElement, sRejectionNote)
    End Sub

    ''' <summary>
    ''' Rejects documents held directly by the given element, then recurses into each child folder
    ''' and runs the document pass for that folder's own documents after the recursive call. The
    ''' Documents and Folders children are both dereferenced without a Nothing check.
    ''' </summary>
    Private Shared Sub InternalRejectAllDocumentsInFolder(ByVal oFolderElement As DBLiteOpt.ACDataElement, ByVal sRejectionNote As String)
        Dim oColDocument As DBLiteOpt.ACDataElementCollection
        Dim oDocumentsElement As DBLiteOpt.ACDataElement
        Dim oFolderCollection As DBLiteOpt.ACDataElementCollection
        Dim i As Integer

        oDocumentsElement = oFolderElement.FindChildElementByName("Documents")
        oColDocument = oDocumentsElement.FindChildElementsByName("Document")
        InternalRejectAllDocuments(oColDocument, sRejectionNote)

        oDocumentsElement = oFolderElement.FindChildElementByName("Folders")
        oFolderCollection = oDocumentsElement.FindChildElementsByName("Folder")

        If oFolderCollection Is Nothing = False Then
            ' Element collections are 1-based, so the loop runs from 1 to Count.
            For i = 1 To oFolderCollection.Count
                Dim oSubFolderElement As DBLiteOpt.ACDataElement = oFolderCollection(i)
                InternalRejectAllDocumentsInFolder(oSubFolderElement, sRejectionNote)

                oDocumentsElement = oSubFolderElement.FindChildElementByName("Documents")
                oColDocument = oDocumentsElement.FindChildElementsByName("Document")
                InternalRejectAllDocuments(oColDocument, sRejectionNote)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Documents whose Released or Rejected attribute is "1" are skipped, so released and already
    ''' rejected documents keep their state; a Nothing collection does nothing.
    ''' </summary>
    Private Shared Sub InternalRejectAllDocuments(ByVal oColDocuments As DBLiteOpt.ACDataElementCollection, ByVal sRejectionNote As String)
        Dim i As Integer
        Dim oDocument As DBLiteOpt.ACDataElement

        If oColDocuments Is Nothing = False Then
            For i = 1 To oColDocuments.Count
                oDocument = oColDocuments(i)
                If Not oDocument.AttributeValue("Released").Equals("1") AndAlso
                    Not oDocument.AttributeValue("Rejected").Equals("1") Then
                    ACDocument.Reject(oDocument, sRejectionNote)
                End If
            Next                      ' Document Element loop
        End If

    End Sub

    ''' <summary>
    ''' Set flags in the Reserved01 database field.
    ''' This calls is usually run only by Mailroom but does exist in Ascent Capture
    ''' </summary>
    ''' <param name="Value">The value of the bit to be turned on</param>
    ''' <remarks>
    ''' The reserved01 database column is very precious. Mailroom stores item level information there.
    ''' This can be accessed central objects via stored procedures but is not easily available for
    ''' stand alone modules such as online indexing, email import or signature verification.
    ''' These use programming data access logic but do not call stored procedures (probably because
    ''' they did not exist when that code was written.
    ''' </remarks>
    Public Sub SetReserved01Flag(ByVal Value As Short)
        ' Bits are OR-ed into m_reservedFlag and the accumulated value is written on each call:
        ' setting 1 and then 4 writes 1, then 5.
        If Not m_oKC10Batch Is Nothing Then
            m_reservedFlag = m_reservedFlag Or Value
            m_oKC10Batch.Reserved01 = m_reservedFlag
        End If
    End Sub

#Region "Properties"
    'Internally used by Document Repair
    Public ReadOnly Property ImageFilenames() As SortedList(Of String, String)
        Get
            ' Keys are lower-cased file names, so SortedList.Add throws ArgumentException when two
            ' pages of non-deleted documents share a file name in any letter case; values keep the
            ' original spelling.
            Dim oImageFilenames As New SortedList(Of String, String)

            ' Walks the indexed list, so documents inside folders are included; deleted documents
            ' are skipped, and pages are read 1-based through the document's default property.
            For doccount As Integer = 0 To Me.m_IndexedDocumentList.Count - 1
                Dim indexedDocument As ACDocument = Me.m_IndexedDocumentList(doccount)
                If Not indexedDocument.IsDeleted Then
                    For pageCount As Integer = 1 To indexedDocument.PageCount
                        Dim filename As String = indexedDocument(pageCount).ImageFilename
                        oImageFilenames.Add(filename.ToLower, filename)
                    Next
                End If
            Next

            Return oImageFilenames
        End Get
    End Property

    ''' <summary>
    ''' The index is 0-based, unlike the other positional getters in this class, which subtract one.
    ''' </summary>
    Public Function GetBatchModule(ByVal nIndex As Integer) As ACBatchModule
        Return m_oBatchModules.Item(nIndex)
    End Function


    Public Function GetBatchModuleCount() As Integer
        Return Me.m_oBatchModules.Count
    End Function

    '* This is the top most folder object in the XXX chain
    '* flattening it is possible by traversing the folder tree
    Friend ReadOnly Property Folderlist() As List(Of ACFolder)
        Get
            Return Me.m_FolderList
        End Get
    End Property

    'GGGG can be message queues for documents
    Public Sub IncrementDocumentsCreated(Optional ByVal nCount As Integer = 1)
        ' Only the in-memory counter changes; UpdateStatistics must run for it to reach the batch
        ' element. CreateDocumentElement calls this once per new element.
        m_nDocumentsCreated += nCount
    End Sub

    'GGGG can be message queues for documents
    Public Sub IncrementDocumentsDeleted(Optional ByVal nCount As Integer = 1)
        m_nDocumentsDeleted += nCount
    End Sub


    'GGGG can be message queues for pages
    Public Sub IncrementPagesScanned(Optional nCount As Integer = 1)
        ' AddPage calls this once per page added.
        m_nPagesScanned += nCount
    End Sub

    'GGGG can be message queues for pages
    Public Sub IncrementPagesDeleted(Optional nCount As Integer = 1)
        m_nPagesDeleted += nCount
    End Sub

    Public Sub IncrementChangedFormTypes(Optional nCount As Integer = 1)
        m_nChangedFormTypes += nCount
    End Sub

    Public Sub IncrementPagesReplaced(Optional nCount As Integer = 1)
        m_nPagesReplaced += nCount
    End Sub

    ''' <summary>
    ''' Writes each counter to its batch attribute only when above zero, so a kind of change this
    ''' instance never recorded leaves its attribute as it was; written values replace the stored
    ''' ones rather than adding to them.
    ''' </summary>
    Public Sub UpdateStatistics()
        '* This would be done only at the origin
        If m_nDocumentsCreated > 0 Then
            Me.m_oBatchElement.AttributeValue(ATTRIBVAL_DocumentsCreated) = m_nDocumentsCreated
        End If

        If m_nChangedFormTypes > 0 Then
            Me.m_oBatchElement.AttributeValue(ATTRIBVAL_ChangedFormTypes) = m_nChangedFormTypes
        End If

        If m_nDocumentsDeleted > 0 Then
            Me.m_oBatchElement.AttributeValue(ATTRIBVAL_DocumentsDeleted) = m_nDocumentsDeleted
        End If

        If m_nPagesDeleted > 0 Then
            Me.m_oBatchElement.AttributeValue(ATTRIBVAL_PagesDeleted) = m_nPagesDeleted
        End If

        If m_nPagesReplaced > 0 Then
            Me.m_oBatchElement.AttributeValue(ATTRIBVAL_PagesReplaced) = m_nPagesReplaced
        End If

        If m_nPagesScanned > 0 Then
            Me.m_oBatchElement.AttributeValue(ATTRIBVAL_PagesScanned) = m_nPagesScanned
        End If

        '* Update document statistics also
        For Each oDocument As ACDocument In m_IndexedDocumentList
            ' Deleted documents are not asked to write their statistics; folder documents are
            ' reached because the indexed list is used.
            If Not oDocument.IsDeleted Then
                oDocument.UpdateStatistics()
            End If
        Next
    End Sub

    Public Sub RefreshDocumentAttributes()

        Dim i As Integer
        ' Only batch-level documents in m_DocumentList are refreshed; documents inside folders are
        ' not visited here.
        For i = 0 To Me.m_DocumentList.Count - 1
            Dim oDocument As ACDocument = CType(m_DocumentList(i), ACDocument)
            oDocument.RefreshAttibutes()
        Next i
    End Sub


    ''' <summary>
    ''' True only when the batch class allows advancing in error and the current module comes at or
    ''' after the advance-in-error module in this batch's module order. Example with modules A, B,
    ''' C, D and target B: current C gives True, current A gives False because A is seen before B is
    ''' found, and current B gives True since the target check runs first in the same pass.
    ''' </summary>
    Public ReadOnly Property PartialBatchRelease(ByVal sCurrentModuleID As String) As Boolean
        Get
            Dim bAdvanceBatchesInError As Boolean = False
            Dim bReleaseFound As Boolean
            ' An empty or Nothing module ID throws.
            If Len(sCurrentModuleID) = 0 Then
                Throw New Exception("No module ID specified: Error in implementation")
            End If

            '* Partial batch release is only possible when
            '* * batches can be advanced from a module in error to subsequent modules
            '* * batches can be advanced in error to a well known module of choice
            If ACBatchSetup.ACBatchClass.AdvanceBatchesInError = True Then '* "emortal" choice here

                bAdvanceBatchesInError = False
                bReleaseFound = False

                For Each oACBatchModule As ACBatchModule In m_oBatchModules


                    If oACBatchModule.ModuleID = ACBatchSetup.ACBatchClass.AdvanceBatchesInErrorModuleID Then
                        '* Target advance-in-error module id
                        bReleaseFound = True
                    End If

                    If bReleaseFound = True Then
                        If oACBatchModule.ModuleID = sCurrentModuleID Then
                            bAdvanceBatchesInError = True
                            Exit For
                        End If
                    End If
                Next
            Else
                Return False
            End If

            Return bAdvanceBatchesInError
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Splits the document at 1-based indexed position nDocIdx so that pages after nSplitPage go to
    ''' a new document ordered right after it; five pages split at 2 keeps pages 1 and 2 and moves 3
    ''' to 5. The new element is created first, so it counts toward DocumentsCreated.
    ''' </summary>
    Public Function SplitDocument(nDocIdx As Integer, nSplitPage As Integer) As ACDocument
        Dim oDoc As ACDocument = Me.m_IndexedDocumentList(nDocIdx - 1)
        Dim NewOrderNumber As Integer = CInt(oDoc.OrderNumber) + 1

        Dim oNewDocElement As DBLiteOpt.ACDataElement = Me.CreateDocumentElement

        Dim oNewPagesElement As DBLiteOpt.ACDataElement
        oNewPagesElement = oNewDocElement.FindChildElementByName("Pages")

        Dim nPageNr As Integer
        ' Pages are taken from last to first and each is moved to the front of the new Pages
        ' element, which keeps their order: moving 5, then 4, then 3 to the front yields 3, 4, 5.
        For nPageNr = oDoc.PageCount To nSplitPage + 1 Step -1
            Dim oPage As ACPage = oDoc(nPageNr)
            Dim oPageElement As DBLiteOpt.ACDataElement = oPage.DataElement

            oPageElement.MoveToFront(oNewPagesElement)
        Next

        ' The original document reloads its pages from XML after the moves so its page objects
        ' match the elements it still holds.
        oDoc.LoadPages(Me, oDoc)

        ' A folder document is inserted into its folder at OrderNumber + 1.
        Dim oNewDoc As ACDocument = Me.AddDocumentElement(oNewDocElement, oDoc.ParentFolder, NewOrderNumber)
        ' AddDocumentElement appends a batch-level document at the end, so it is moved to the
        ' 1-based position just after the original: the original at 0-based 2 gives nToIndex 4,
        ' and MoveDocument places the new document at 0-based 3.
        If oDoc.ParentFolder Is Nothing Then
            MoveDocument(oNewDoc, Me.m_DocumentList.IndexOf(oDoc) + 1 + 1)
        End If

        Return oNewDoc
    End Function

#Region "Methods"

    '* Access to related Batch Setup
    Public ReadOnly Property ACBatchSetup() As ACSetup
        Get
            ' Created on first access and reused afterwards; Dispose disposes it only if it was
            ' created.
            If m_oBatchSetup Is Nothing Then
                '* Create the ACBatchSetup object
                '* Passes in the ACDB.Batch object so that this ACBatch object
                '* can attach to any event handling as necessary

                m_oBatchSetup = New ACSetup(m_oACDBBatch)
            End If
            Return m_oBatchSetup
        End Get
    End Property

#End Region

    Public ReadOnly Property RootElement() As DBLiteOpt.ACDataElement
        Get
            Return m_oRootElement
        End Get
    End Property

    Public ReadOnly Property BatchElement() As DBLiteOpt.ACDataElement
        Get
            Return m_oBatchElement
        End Get
    End Property

    Public ReadOnly Property ImageDirectory() As String
        Get
            Return m_ImageDirectory
        End Get
    End Property


    ''' <summary>
    ''' The internal index passed to the factory is the indexed list's count before the add, the
    ''' position the document then takes there. NewIndex is 1-based and used only for a folder
    ''' document, where -1 appends after the folder's last document; a batch-level document is
    ''' always appended to m_DocumentList whatever NewIndex holds.
    ''' </summary>
    Public Function AddDocumentElement(ByVal oDocumentElement As DBLiteOpt.ACDataElement, ByVal oParentFolder As ACFolder, Optional ByVal NewIndex As Integer = -1) As ACDocument
        Dim newDocument As ACDocument
        Dim nDocIndex As Integer

        '* Create a new document
        newDocument = InternalCreateDocument(oDocumentElement, m_IndexedDocumentList.Count, Me)

        If Not oParentFolder Is Nothing Then
            If NewIndex = -1 Then
                nDocIndex = oParentFolder.ACDocumentCount + 1
            Else
                nDocIndex = NewIndex
            End If
            '* Set the ParentFolder for the new document
            newDocument.ParentFolder = oParentFolder
            '* Insert it to the appropriate folder
            oParentFolder.InsertDocument(newDocument, nDocIndex)
        Else
            '* Insert it at the last position of the folder
            '* It is a folder-level document
            m_DocumentList.Add(newDocument)
        End If

        '* Add the new document object to the 
        '* independent document index. These being the "unique" object pointers
        '* * Folders handled differently
        m_IndexedDocumentList.Add(newDocument)

        Return newDocument
    End Function

    ''' <summary>
    ''' The element is created under the batch's Documents element, so callers get a batch-level
    ''' element whose final position is set afterwards; each call counts as one created document.
    ''' </summary>
    Public Function CreateDocumentElement() As DBLiteOpt.ACDataElement
        Dim oDocumentsElement As DBLiteOpt.ACDataElement
        Dim oNewDocument As DBLiteOpt.ACDataElement
        oDocumentsElement = m_oBatchElement.FindChildElementByName("Documents")
        oNewDocument = oDocumentsElement.CreateChildElement("Document")
        '*****************************************************
        ' We are stamping the new document with a unique number so that we can:
        ' 1. refer to it after KC10 upgrade
        ' 2. keep a unique reference between pre and post KC10 upgrade
        ' 3. uniquely identify a document before it gets a document name (for mailroom)
        '*****************************************************
        If m_uniqueIdAvailable Then oNewDocument.AttributeValue("UniqueID") = ACDBBatch.GenerateDocumentUniqueID2().ToString()
        IncrementDocumentsCreated()

        Return oNewDocument
    End Function

    ''' <summary>
    ''' Adds a loose page element for the image file at 1-based position nPos: a negative nPos or
    ''' one above the page count appends, and 1 puts it first. Returns the ACPage built for the new
    ''' element.
    ''' </summary>
    Public Function AddPage(ByVal sTifFilename As String, Optional ByVal nPos As Integer = -1) As ACPage
        Dim oPgsElement As DBLiteOpt.ACDataElement
        Dim oNewPage As DBLiteOpt.ACDataElement
        Dim oPage As ACPage

        oPgsElement = m_oBatchElement.FindChildElementByName("Pages")
        oNewPage = oPgsElement.CreateChildElement("Page")
        oNewPage.AttributeValue("ImageFile") = sTifFilename

        IncrementPagesScanned()
        oPage = Nothing

        If nPos <= -1 Then
            nPos = m_PageList.Count + 1
        End If

        ' Placement is decided against the old m_PageList, so nPos is compared with the count
        ' before the new page exists.
        If nPos = 1 Then
            oNewPage.MoveToFront(oPgsElement)

        ElseIf nPos > m_PageList.Count Then

            oNewPage.MoveToBack(oPgsElement)

        Else

            ' Inserting before the page now at nPos makes the new page take that position.
            oPage = CType(m_PageList(nPos - 1), ACPage)
            oNewPage.MoveElementBefore(oPage.DataElement)

        End If

        ' Rebuilds m_PageList from XML so the new element gets its own ACPage and every page is
        ' renumbered; earlier ACPage objects in the list are replaced.
        InitializePages()

        Dim nACPageIdx As Integer = 0
        ' After the rebuild the count has grown by one. With three pages, nPos -1 became 4 and the
        ' count is now 4, so index 3 is returned; nPos 10 also returns index 3, the appended last
        ' page.
        If nPos > m_PageList.Count Then
            nACPageIdx = m_PageList.Count - 1
        Else
            nACPageIdx = nPos - 1
        End If

        Return (CType(m_PageList(nACPageIdx), ACPage))

    End Function

    ''' <summary>
    ''' Paths without a tilde are returned unchanged; only paths containing one go through
    ''' DirectoryInfo.FullName.
    ''' </summary>
    Private Function NormalizePath(ByVal strPath As String) As String

        If strPath.IndexOf("~"c) = -1 Then
            Return strPath
        End If

        Dim normalizedDirectoryInfo As New DirectoryInfo(strPath)
        Dim result = normalizedDirectoryInfo.FullName
        Return result
    End Function

    ''' <summary>
    ''' Reads the batch attributes into fields once; InitBatchStructure must still be called before
    ''' the page, document, folder, field, history and module members are used.
    ''' </summary>
    Public Sub New(ByVal oBatch As ACDB.Batch)
        m_sCaptureAppTitle = AscentInfo.AppTitleWithoutVersion

        m_oACDBBatch = oBatch
        ' The ACDB10 cast is made only when AscentInfo.KC10OrGreater; otherwise m_oKC10Batch stays
        ' Nothing.
        If AscentInfo.KC10OrGreater Then
            m_oKC10Batch = CType(oBatch, ACDB10.Batch)
        End If
        m_oRootElement = oBatch.ExtractRuntimeACDataElement(0)
        m_oBatchElement = m_oRootElement.FindChildElementByName(XML_Name)

        m_Name = m_oBatchElement.AttributeValue(ATTRIBVAL_Name)
        m_ExternalBatchID = CInt(m_oBatchElement.AttributeValue(ATTRIBVAL_ExternalBatchID))
        m_BatchClassName = m_oBatchElement.AttributeValue(ATTRIBVAL_BatchClassName)
        m_ModuleID = m_oBatchElement.AttributeValue(ATTRIBVAL_ModuleID)
        m_CreationUserID = m_oBatchElement.AttributeValue(ATTRIBVAL_CreationUserID)
        m_CreationSiteName = m_oBatchElement.AttributeValue(ATTRIBVAL_CreationSiteName)
        m_CreationDateTime = m_oBatchElement.AttributeValue(ATTRIBVAL_CreationDateTime)
        m_ImageDirectory = m_oBatchElement.AttributeValue(ATTRIBVAL_ImageDirectory)


        '* Remove any trailing "\"
        If m_ImageDirectory.EndsWith("\") Then
            ' Removes one trailing backslash so the separator added when building the image path
            ' is not doubled.
            m_ImageDirectory = m_ImageDirectory.Substring(0, m_ImageDirectory.Length - 1)
        End If
        m_ImageDirectory = NormalizePath(m_ImageDirectory)

        m_Priority = CInt(m_oBatchElement.AttributeValue(ATTRIBVAL_Priority))
        m_BatchGUID = m_oBatchElement.AttributeValue(ATTRIBVAL_BatchGUID)


        ' Example: ExternalBatchID 255 gives Hex "FF", which goes through JustifyFile and is
        ' appended after a backslash to the image directory; Hex_ExternalBatchID returns the same
        ' suffix.
        m_sBatchImagePath = m_ImageDirectory & "\" & JustifyFile(Hex(m_ExternalBatchID))
    End Sub

    ''' <summary>
    ''' Must run after construction before the lists are used. The flag is stored first because
    ''' InitializeDocuments reads it, and documents load before folders because InitializeDocuments
    ''' replaces the indexed document list that InitializeFolders then extends with folder
    ''' documents.
    ''' </summary>
    Public Sub InitBatchStructure(ByVal makeUniqueIdAvailable As Boolean)
        m_uniqueIdAvailable = makeUniqueIdAvailable
        InitializeBatchFields()
        InitializeBatchHistoryEntries()
        InitializePages()
        InitializeDocuments()
        InitializeFolders()
        InitializeBatchModules()
    End Sub

    ''' <summary>
    ''' Runs Dispose(True) and tells the garbage collector not to finalize this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean = False

    Private Sub Dispose(ByVal disposing As Boolean)
        ' The _disposed flag makes later calls do nothing. COM references are released with
        ' Marshal.ReleaseComObject and their fields set to Nothing, then the child wrappers are
        ' disposed and their lists cleared.
        If Not (Me._disposed) Then
            ' It's important that the dispose is symmetrical so that COM references are decremented 
            ' correctly.  The following organization will help assure this.
            '!!!
            ' The code block "if then reference is not nothing then release com object release com object
            ' and set to null" is used repeatedly throughout the code below.  This must not change
            ' uncomment it.
            '!!!
            ' dispose unmanaged resources here
            '!!!
            ' The entire application is very fragile because of the use of com components.  This code
            ' block is executed when a document is closed.  If you do not release objects in a way that
            ' is symmetrical with what happens when the application starts then the application will
            ' crash.  Any changes should be tested thoroughly before being placed into production.
            '!!!
            ' thread safe since there is only 1 thread at this point
            If Not m_oACDBBatch Is Nothing Then
                Runtime.InteropServices.Marshal.ReleaseComObject(m_oACDBBatch)
                m_oACDBBatch = Nothing
            End If
            If Not m_oRootElement Is Nothing Then
                Runtime.InteropServices.Marshal.ReleaseComObject(m_oRootElement)
                m_oRootElement = Nothing
            End If
            If Not m_oBatchElement Is Nothing Then
                Runtime.InteropServices.Marshal.ReleaseComObject(m_oBatchElement)
                m_oBatchElement = Nothing
            End If
            If Not m_BatchFieldList Is Nothing Then
                For i As Integer = 0 To m_BatchFieldList.Count - 1
                    m_BatchFieldList.Values(i).Dispose()
                Next
                m_BatchFieldList.Clear()
                m_BatchFieldList = Nothing
            End If
            If Not m_IndexedFolderList Is Nothing Then
                For Each x As ACFolder In m_IndexedFolderList
                    x.Dispose()
                Next
                m_IndexedFolderList.Clear()
                m_IndexedFolderList = Nothing
            End If
            If Not m_IndexedDocumentList Is Nothing Then
                '*GGGG No Dispose of DocumentList is needed. cause it was disposed with folder.
                m_IndexedDocumentList.Clear()
                m_IndexedDocumentList = Nothing
            End If
            If Not m_FolderList Is Nothing Then
                For Each x As ACFolder In m_FolderList
                    x.Dispose()
                Next
                m_FolderList.Clear()
                m_FolderList = Nothing
            End If
            If Not m_DocumentList Is Nothing Then
                For Each x As ACDocument In m_DocumentList
                    x.Dispose()
                Next
                m_DocumentList.Clear()
                m_DocumentList = Nothing
            End If
            If Not m_PageList Is Nothing Then
                For Each x As ACPage In m_PageList
                    x.Dispose()
                Next
                m_PageList.Clear()
                m_PageList = Nothing
            End If
            If Not m_oBatchSetup Is Nothing Then
                m_oBatchSetup.Dispose()
            End If
            If Not m_oBatchModules Is Nothing Then
                For Each x As ACBatchModule In m_oBatchModules
                    x.Dispose()
                Next
                m_oBatchModules.Clear()
                m_oBatchModules = Nothing
            End If
            Me._disposed = True
        End If
    End Sub

    Public ReadOnly Property CaptureAppTitle As String
        Get
            Return m_sCaptureAppTitle
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the capture version is below CV7; otherwise asks the COM batch for the
    ''' module's folder.
    ''' </summary>
    Public ReadOnly Property CustomPublishedDataFolder(ByVal sModuleID As String) As String
        Get
            If Ascentinfo.CaptureVersion >= CaptureVersion.CV7 Then
                Return m_oACDBBatch.CustomPublishedDataFolder(sModuleID)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property UniqueIdAvailable As Boolean
        Get
            Return Me.m_uniqueIdAvailable
        End Get
    End Property

#Region "Properties"

    ''' <summary>
    ''' The same string the constructor appends to the image directory for BatchImagePath.
    ''' </summary>
    Public ReadOnly Property Hex_ExternalBatchID() As String
        Get
            Return JustifyFile(Hex(m_ExternalBatchID))
        End Get
    End Property

    Public ReadOnly Property BatchImagePath() As String
        Get
            Return m_sBatchImagePath
        End Get
    End Property

    Public ReadOnly Property ExternalBatchID() As Integer
        Get
            Return m_ExternalBatchID
        End Get
    End Property

    Public ReadOnly Property BatchClassName() As String
        Get
            Return m_BatchClassName
        End Get
    End Property

    Public ReadOnly Property BatchGUID() As String
        Get
            Return m_BatchGUID
        End Get
    End Property

    Public ReadOnly Property CreationUserID() As String
        Get
            Return m_CreationUserID
        End Get
    End Property

    ''' <summary>
    ''' Taken from the last history entry in XML order; an empty history makes the List indexer
    ''' throw ArgumentOutOfRangeException.
    ''' </summary>
    Public ReadOnly Property OperatorUserID() As String
        Get
            Return m_BatchHistoryEntryList(m_BatchHistoryEntryList.Count - 1).UserID
        End Get
    End Property

    Public ReadOnly Property CreationSiteName() As String
        Get
            Return m_CreationSiteName
        End Get
    End Property

    Public ReadOnly Property CreationDateTime() As String
        Get
            Return m_CreationDateTime
        End Get
    End Property


    Public ReadOnly Property ACDBBatch() As ACDB.Batch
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
    ''' The setter clamps to 1 to 10 and writes the clamped value to the Priority attribute: 15
    ''' becomes 10, and 0 or -3 becomes 1. The equality check runs before clamping, so setting 15
    ''' while already 10 writes 10 again.
    ''' </summary>
    Public Property Priority() As Integer
        Get
            Return m_Priority
        End Get
        Set(ByVal Value As Integer)
            If m_Priority <> Value Then
                If Value >= 10 Then
                    Value = 10
                Else
                    If Value <= 0 Then
                        Value = 1
                    End If
                End If
                m_oBatchElement.AttributeValue(ATTRIBVAL_Priority) = Value.ToString
                m_Priority = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Counts batch-level documents only, including deleted ones still in the list.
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
    ''' nDocIndex is 1-based into the flattened list, which includes folder documents.
    ''' </summary>
    Public Function GetIndexedACDocument(ByVal nDocIndex As Integer) As ACDocument

        '* Dealing with an IndependentDocument index
        Return m_IndexedDocumentList(nDocIndex - 1)
    End Function

    ''' <summary>
    ''' Finds the nth non-deleted batch-level document, n being 1-based, by raising the target by
    ''' one for each deleted document met. With A deleted, B, C deleted, D and n = 2, the target
    ''' becomes 3 after A and 4 after C, so D is returned. Returns Nothing when fewer than n
    ''' non-deleted documents exist.
    ''' </summary>
    Public Function GetDocumentByIndex(ByVal nDocIndex As Integer) As ACDocument
        Dim i As Integer
        Dim nd As Integer = Me.ACDocumentCount
        For i = 1 To nd
            If GetACDocument(i).IsDeleted Then  ' I assume that (nDocIndex < TotalACDocumentCountNotDeleted) else the exception searching in the wrong place
                nDocIndex += 1
            Else
                If nDocIndex = i Then
                    Return GetACDocument(i)
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' 1-based position in m_DocumentList, deleted documents included.
    ''' </summary>
    Public Function GetACDocument(ByVal nDocIndex As Integer) As ACDocument
        '* Dealing with a FolderLevel index
        Return m_DocumentList(nDocIndex - 1)
    End Function

    ''' <summary>
    ''' Counts over the flattened list, so non-deleted folder documents are included.
    ''' </summary>
    Public ReadOnly Property TotalACDocumentCountNotDeleted() As Integer
        Get
            Dim sum As Integer
            For Each oDoc As ACDocument In m_IndexedDocumentList
                If Not oDoc.IsDeleted Then
                    sum += 1
                End If
            Next
            Return sum
        End Get
    End Property

    '* We need this because of the code that creates
    '* the ACDocument objects flat and in reference to
    '* folders directly from the array
    '* There is an assumption that the folder will NEVER
    '* be deleted from the batch
    Public ReadOnly Property TotalACDocumentCount() As Integer
        Get
            ' Includes deleted documents and documents inside folders.
            Return m_IndexedDocumentList.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list rather than a copy.
    ''' </summary>
    Public ReadOnly Property IndexedDocumentList As List(Of ACDocument)
        Get
            Return m_IndexedDocumentList
        End Get
    End Property

    ''' <summary>
    ''' The internal index assigned is the folder's 0-based position in the indexed list after the
    ''' add.
    ''' </summary>
    Friend Sub AddIndexedACFolder(ByVal oACFolder As ACFolder)
        m_IndexedFolderList.Add(oACFolder)
        oACFolder.SetInternalIndex(m_IndexedFolderList.Count - 1)
    End Sub

    ''' <summary>
    ''' 1-based into the flattened folder list, which also holds subfolders.
    ''' </summary>
    Public Function GetIndexedACFolder(ByVal nFolderIndex As Integer) As ACFolder
        '* Dealing with an IndependentFolder index
        Return CType(m_IndexedFolderList(nFolderIndex - 1), ACFolder)
    End Function

    Public Function GetACFolder(ByVal nFolderIndex As Integer) As ACFolder
        Return CType(m_FolderList(nFolderIndex - 1), ACFolder)
    End Function

    ''' <summary>
    ''' Returns the 1-based position among non-deleted batch-level folders, or -1 when the folder is
    ''' not batch-level. With F1 deleted, F2, F3, asking for F3 gives pos 2, index 3, minus one for
    ''' F1, so 2. The loop includes pos itself, so a deleted folder also subtracts one for itself.
    ''' </summary>
    Public Function GetACIndexOfFolder(ByVal oACFolder As ACFolder) As Integer
        Dim pos As Integer = m_FolderList.IndexOf(oACFolder)
        Dim index As Integer = pos + 1
        If pos < 0 Then
            Return -1
        End If
        For i As Integer = 0 To pos Step 1
            If m_FolderList(i).IsDeleted Then
                index -= 1
            End If
        Next
        Return index
    End Function

    ''' <summary>
    ''' Same skipping rule as GetDocumentByIndex, applied to batch-level folders.
    ''' </summary>
    Public Function GetFolderByIndex(ByVal nFolderIndex As Integer) As ACFolder
        Dim i As Integer
        Dim nf As Integer = Me.ACFolderCount
        For i = 1 To nf
            If GetACFolder(i).IsDeleted Then  ' I assume that (nDocIndex < TotalACDocumentCountNotDeleted) else the exception searching in the wrong place
                nFolderIndex += 1
            Else
                If nFolderIndex = i Then
                    Return GetACFolder(i)
                End If
            End If
        Next
        Return Nothing
    End Function

    Public ReadOnly Property TotalACFolderCount() As Integer
        Get
            Return m_IndexedFolderList.Count
        End Get
    End Property

    Public ReadOnly Property TotalACFolderCountNotDeleted() As Integer
        Get
            Dim sum As Integer
            For Each oFolder As ACFolder In m_IndexedFolderList
                If Not oFolder.IsDeleted Then
                    sum += 1
                End If
            Next
            Return sum
        End Get
    End Property

    Public ReadOnly Property ACPageCount() As Integer
        Get
            Return m_PageList.Count
        End Get
    End Property

    ''' <summary>
    ''' 1-based position into the list's values.
    ''' </summary>
    Public ReadOnly Property ACBatchField(ByVal nIndex As Integer) As ACBatchField
        Get
            Return m_BatchFieldList.Values(nIndex - 1)
        End Get
    End Property

    Public ReadOnly Property ACBatchFields() As DiagnosticSortedList(Of String, ACBatchField)
        Get
            Return m_BatchFieldList
        End Get
    End Property

    Public ReadOnly Property ACBatchField(ByVal sACBatchFieldName As String) As ACBatchField
        Get
            Return m_BatchFieldList.Item(sACBatchFieldName)
        End Get
    End Property

    Public ReadOnly Property ACBatchFieldCount() As Integer
        Get
            Return m_BatchFieldList.Count
        End Get
    End Property

    Public ReadOnly Property ACPage(ByVal nPageIndex As Integer) As ACPage
        Get
            Return CType(m_PageList(nPageIndex - 1), ACPage)
        End Get
    End Property

#End Region

#Region "Batch Custom Storage String routines"


    ''' <summary>
    ''' Any exception from the COM call is swallowed and an empty string returned, so callers cannot
    ''' tell a missing entry from a failed read.
    ''' </summary>
    Public Function GetCSSValue(ByVal CSSName As String) As String
        Dim Value As String = ""

        Try
            Value = m_oACDBBatch.CustomStorageString(CSSName)
            Return Value
        Catch e As Exception

        End Try
        Return Value
    End Function


    ''' <summary>
    ''' Exceptions are swallowed, so callers get no signal when the value is not stored.
    ''' </summary>
    Public Sub SetCSSValue(ByVal CSSName As String, ByVal Value As String)

        Try
            m_oACDBBatch.CustomStorageString(CSSName) = Value
        Catch e As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the module listed just before the batch's current ModuleID in module order, or an
    ''' empty string when the current module is first; with modules A, B, C and current C, B is
    ''' returned. If the current ID is absent, the last module's ID is returned.
    ''' </summary>
    Public Function GetPreviousQueue() As String
        GetPreviousQueue = ""
        For Each oBatchModule As ACBatchModule In m_oBatchModules
            If oBatchModule.ModuleID = m_ModuleID Then
                Exit For
            Else
                GetPreviousQueue = oBatchModule.ModuleID
            End If
        Next

    End Function


#End Region

#Region "Batch custom storage string Routines"


    ''' <summary>
    ''' A value counts as true when it converts to a nonzero Integer: "1" or "2" gives True, "0"
    ''' gives False, and an empty or non-numeric value gives False because the conversion failure is
    ''' caught.
    ''' </summary>
    Public Function CSSValueIsTrue(ByVal CSSName As String) As Boolean
        Dim Value As String
        CSSValueIsTrue = False

        Value = GetCSSValue(CSSName)

        If Len(Value) > 0 Then
            Try
                If CType(Value, Integer) Then
                    CSSValueIsTrue = True
                End If
            Catch x As Exception

            End Try
        End If
    End Function

#End Region

#Region " Folder Level routines "
    ''' <summary>
    ''' Only the indexed folder list is replaced; m_FolderList and the XML are left as they are.
    ''' </summary>
    Public Sub ClearAllFolders()
        m_IndexedFolderList.Clear()
        m_IndexedFolderList = New List(Of ACFolder)
    End Sub


    '* We have a binding to the ImportModule's expectations
    Public Function CreateChildFolder() As ACFolder
        Dim oACFolderElement As DBLiteOpt.ACDataElement

        oACFolderElement = CreateChildFolderElement()

        Dim oNewFolder As ACFolder = InternalCreateFolder(oACFolderElement, m_IndexedFolderList.Count, Me)

        '* This takes care of the following kinds of addressing
        m_IndexedFolderList.Add(oNewFolder)
        m_FolderList.Add(oNewFolder)

        Return oNewFolder

    End Function

    ''' <summary>
    ''' Creates the Folders container on first use, then looks it up again to get the element to
    ''' append to.
    ''' </summary>
    Friend Function CreateChildFolderElement() As DBLiteOpt.ACDataElement
        Dim oNewBatchFolder As DBLiteOpt.ACDataElement

        Dim oBatchFolders As DBLiteOpt.ACDataElement
        oBatchFolders = m_oBatchElement.FindChildElementByName("Folders")

        If oBatchFolders Is Nothing Then
            m_oBatchElement.CreateChildElement("Folders")
            oBatchFolders = m_oBatchElement.FindChildElementByName("Folders")
        End If

        oNewBatchFolder = oBatchFolders.CreateChildElement("Folder")

        Return oNewBatchFolder
    End Function

#End Region

    ''' <summary>
    ''' Removes only from the batch-level list; the indexed list and the XML are untouched.
    ''' </summary>
    Public Sub RemoveDocumentFromList(ByVal oACDocument As ACDocument)
        If m_DocumentList.Contains(oACDocument) Then
            m_DocumentList.Remove(oACDocument)
        End If
    End Sub

    ''' <summary>
    ''' Places the element at 1-based nInsertIndex among the batch's Documents, inserts the object
    ''' at the same list slot and makes the document batch-level; an index above the count moves the
    ''' element to the back. It does not remove the document from any list first, so a document
    ''' still in m_DocumentList would then appear twice.
    ''' </summary>
    Public Sub InsertDocument(ByVal oACDocument As ACDocument, ByVal nInsertIndex As Integer)
        Dim oDocuments As DBLiteOpt.ACDataElement = m_oBatchElement.FindChildElementByName("Documents")

        If nInsertIndex > m_DocumentList.Count Then
            oACDocument.DataElement.MoveToBack(oDocuments)
        Else
            Dim oBeforeACDoc As ACDocument = CType(m_DocumentList.Item(nInsertIndex - 1), ACDocument)
            oACDocument.DataElement.MoveElementBefore(oBeforeACDoc.DataElement)
        End If

        m_DocumentList.Insert(nInsertIndex - 1, oACDocument)
        '* Set the moved document as an independent document
        oACDocument.ParentFolder = Nothing
    End Sub

    ''' <summary>
    ''' Places the document directly before oBeforeACDoc in both XML and m_DocumentList;
    ''' oBeforeACDoc must be in m_DocumentList, since IndexOf otherwise returns -1 and List.Insert
    ''' throws.
    ''' </summary>
    Public Sub InsertDocument(ByVal oACDocument As ACDocument, ByVal oBeforeACDoc As ACDocument)
        Dim oDocuments As DBLiteOpt.ACDataElement = m_oBatchElement.FindChildElementByName("Documents")
        oACDocument.DataElement.MoveElementBefore(oBeforeACDoc.DataElement)
        Dim idxInBatch As Integer = m_DocumentList.IndexOf(oBeforeACDoc)
        m_DocumentList.Insert(idxInBatch, oACDocument)

        '* Set the moved document as an independent document
        oACDocument.ParentFolder = Nothing
    End Sub

    '* Public method but used by ACDocument to move itself
    '* within ACBatch. ACBatch maintains document index so
    '* this is only a UI level function. Attach to Document Level
    '* event for further processing
    Public Sub MoveDocument(ByVal oACDocument As ACDocument, ByVal nToIndex As Integer)
        ' nToIndex is the 1-based position the document holds afterwards. Moving down, the element
        ' after the target slot becomes the anchor, because removing the document from above
        ' shifts later items up. With A, B, C, D and A moved to 3: start index 3, the element goes
        ' before D, A is removed and inserted at 2, giving B, C, A, D.
        Dim nCollectionStartIndex As Integer
        Dim nCollectionTargetIndex As Integer
        Dim oBeforeACDocumentElement As DBLiteOpt.ACDataElement

        '* Set target indexes in sync with the COM DB collection
        If m_DocumentList.Contains(oACDocument) AndAlso m_DocumentList.IndexOf(oACDocument) < nToIndex - 1 Then
            '*- Moving the document down the list
            '*- Collection index of the document atthe destination should be AFTER the target DB collecton element
            nCollectionStartIndex = nToIndex
        Else
            '*- Moving the document up the list
            nCollectionStartIndex = nToIndex - 1
        End If

        '* We try to move the COM collection of DB elements using the collection index vlaue
        If nCollectionStartIndex + 1 > m_DocumentList.Count Then
            ' Moving past the last slot: A to 4 gives start index 4, beyond the list, so the
            ' element goes to the back and the object is appended after its removal.
            Dim oDocuments As DBLiteOpt.ACDataElement = m_oBatchElement.FindChildElementByName("Documents")
            '* Document is moved from its original position to the end of the documents list
            oACDocument.DataElement.MoveToBack(oDocuments)
            nCollectionTargetIndex = m_DocumentList.Count
        Else

            ' Moving up, the anchor is the document now in the target slot: D to 1 uses A as
            ' anchor and inserts at 0, giving D, A, B, C.
            oBeforeACDocumentElement = CType(m_DocumentList.Item(nCollectionStartIndex), ACDocument).DataElement
            oACDocument.DataElement.MoveElementBefore(oBeforeACDocumentElement)
            nCollectionTargetIndex = nToIndex - 1
        End If

        '* We move the ACDocument obejct in the flat list ( kind of "index").
        '* We have no visibility of where the document resides in the folder
        '* tree. We can infer this !
        If m_DocumentList.Contains(oACDocument) Then
            ' A document missing from the batch-level list is taken to belong to a folder and is
            ' removed from its parent's list; the folder's contents play no part in the indices
            ' computed above.
            m_DocumentList.Remove(oACDocument)
        Else
            oACDocument.ParentFolder.RemoveDocumentFromList(oACDocument)
        End If

        '* The condition controls the increased enumeration difference
        If nCollectionTargetIndex >= m_DocumentList.Count Then
            ' Targets at or beyond the shortened count append.
            m_DocumentList.Add(oACDocument)
        Else
            m_DocumentList.Insert(nCollectionTargetIndex, oACDocument)
        End If

        '* Set the moved document as an independent document
        oACDocument.ParentFolder = Nothing

        ' Refresh runs last, after ParentFolder has been cleared and the list updated.
        oACDocument.Refresh()
    End Sub

    '* just calls the overloaded method
    Public Sub MoveDocument(ByVal oACDocument As ACDocument, ByVal oBeforeACDocument As ACDocument)
        ' Converts the anchor into a 1-based target for the index overload. With A, B, C, D and A
        ' moved before C: C's index 2 gives 3, A sits above C so it becomes 2, and the index
        ' overload then yields B, A, C, D.
        Dim nTargetIndex As Integer

        '* ACBatch level "index" of the document right before which ACDocument must be inserted
        nTargetIndex = m_DocumentList.IndexOf(oBeforeACDocument) + 1
        '* A document above it in this list ends one slot earlier, as its own removal shifts
        '* oBeforeACDocument up by one.
        If m_DocumentList.Contains(oACDocument) AndAlso m_DocumentList.IndexOf(oACDocument) < nTargetIndex - 1 Then
            nTargetIndex -= 1
        End If
        MoveDocument(oACDocument, nTargetIndex)

    End Sub

    '* Move one ACFolder inside the batch
    Public Sub RemoveFolderFromList(ByVal oACFolder As ACFolder)
        ' Removes only from the batch-level list.
        If m_FolderList.Contains(oACFolder) Then
            m_FolderList.Remove(oACFolder)
        End If
    End Sub

    ''' <summary>
    ''' Folder counterpart of InsertDocument(Integer): element and object go to 1-based
    ''' nInsertIndex, the folder becomes batch-level, and RefreshDataElement receives that same
    ''' position.
    ''' </summary>
    Public Sub InsertFolder(ByVal oACFolder As ACFolder, ByVal nInsertIndex As Integer)
        Dim oFolders As DBLiteOpt.ACDataElement = m_oBatchElement.FindChildElementByName("Folders")

        If nInsertIndex > m_FolderList.Count Then
            oACFolder.DataElement.MoveToBack(oFolders)
        Else
            Dim oBeforeACFld As ACFolder = CType(m_FolderList.Item(nInsertIndex - 1), ACFolder)
            oACFolder.DataElement.MoveElementBefore(oBeforeACFld.DataElement)
        End If

        m_FolderList.Insert(nInsertIndex - 1, oACFolder)
        oACFolder.ParentFolder = Nothing

        oACFolder.RefreshDataElement(nInsertIndex)

    End Sub

    '* The list restructure should be attached to the right event of ACFolder
    Public Sub MoveFolder(ByVal oACFolder As ACFolder, ByVal oBeforeACFolder As ACFolder)
        ' The XML element moves first; the folder is then removed from its current list, so
        ' IndexOf(oBeforeACFolder) gives the slot in the shortened list and the folder lands
        ' directly before the anchor. The anchor must be a batch-level folder.
        Dim nInsertIndex As Integer
        Dim oFolders As DBLiteOpt.ACDataElement = m_oBatchElement.FindChildElementByName("Folders")
        Dim oBeforeACFldElem As DBLiteOpt.ACDataElement = oBeforeACFolder.DataElement
        oACFolder.DataElement.MoveElementBefore(oBeforeACFldElem)


        If m_FolderList.Contains(oACFolder) Then
            m_FolderList.Remove(oACFolder)
        Else
            oACFolder.ParentFolder.RemoveFolderFromList(oACFolder)
        End If
        nInsertIndex = m_FolderList.IndexOf(oBeforeACFolder)
        m_FolderList.Insert(nInsertIndex, oACFolder)
        oACFolder.ParentFolder = Nothing
        ' Refresh the DataElement
        Dim nFolderIndex As Integer = m_FolderList.IndexOf(oACFolder) + 1
        oACFolder.RefreshDataElement(nFolderIndex)

    End Sub

    Public Sub MoveFolder(ByVal oACFolder As ACFolder, ByVal nToIndex As Integer)
        ' Deleted folders are not moved, and a batch-level folder already at nToIndex is left
        ' alone.
        If oACFolder.IsDeleted Then Return
        If m_FolderList.Contains(oACFolder) AndAlso m_FolderList.IndexOf(oACFolder) = nToIndex - 1 Then Return
        Dim nCollectionStartIndex As Integer
        Dim nCollectionTargetIndex As Integer
        Dim oBeforeACFolderElement As DBLiteOpt.ACDataElement

        '* Index number of the folder is higher than destination.   Move up
        If m_FolderList.Contains(oACFolder) AndAlso m_FolderList.IndexOf(oACFolder) < nToIndex - 1 Then
            '*- Moving the document down the list
            '*- Collection index of the document atthe destination should be AFTER the target DB collecton element
            nCollectionStartIndex = nToIndex
        Else
            '*- Moving the document up the list
            nCollectionStartIndex = nToIndex - 1
        End If

        ' Same index arithmetic as MoveDocument(Integer): moving down anchors on the element after
        ' the target slot, and a start index beyond the list sends the element to the back.
        If nCollectionStartIndex + 1 > m_FolderList.Count Then
            Dim oFolders As DBLiteOpt.ACDataElement = m_oBatchElement.FindChildElementByName("Folders")
            '* Folder is moved from its original position to the end of the folders list
            oACFolder.DataElement.MoveToBack(oFolders)
            nCollectionTargetIndex = m_FolderList.Count
        Else
            oBeforeACFolderElement = CType(m_FolderList.Item(nCollectionStartIndex), ACFolder).DataElement
            oACFolder.DataElement.MoveElementBefore(oBeforeACFolderElement)
            nCollectionTargetIndex = nToIndex - 1
        End If

        If m_FolderList.Contains(oACFolder) Then
            m_FolderList.Remove(oACFolder)
        Else
            ' A folder that is not batch-level is removed from its parent folder's list.
            oACFolder.ParentFolder.RemoveFolderFromList(oACFolder)
        End If

        If nCollectionTargetIndex >= m_FolderList.Count Then
            m_FolderList.Add(oACFolder)
        Else
            m_FolderList.Insert(nCollectionTargetIndex, oACFolder)
        End If

        oACFolder.ParentFolder = Nothing

        ' Refresh the DataElement
        Dim nFolderIndex As Integer = m_FolderList.IndexOf(oACFolder) + 1
        ' The 1-based position is read back from the list after insertion, which also covers the
        ' append case where the target lay beyond the count.
        oACFolder.RefreshDataElement(nFolderIndex)


    End Sub

    ''' <summary>
    ''' Places the folder before oBeforeACFolder without removing it from any list, then passes its
    ''' 1-based position to RefreshDataElement.
    ''' </summary>
    Public Sub InsertFolder(ByVal oACFolder As ACFolder, ByVal oBeforeACFolder As ACFolder)
        Dim oFolders As DBLiteOpt.ACDataElement = m_oBatchElement.FindChildElementByName("Folders")
        Dim oBeforeACFldElem As DBLiteOpt.ACDataElement = oBeforeACFolder.DataElement
        oACFolder.DataElement.MoveElementBefore(oBeforeACFldElem)
        Dim nInsertIndex As Integer = m_FolderList.IndexOf(oBeforeACFolder)
        m_FolderList.Insert(nInsertIndex, oACFolder)
        oACFolder.ParentFolder = Nothing

        ' Refresh the DataElement
        oACFolder.RefreshDataElement( nInsertIndex + 1)
    End Sub

#Region " Batch private methods "

    ''' <summary>
    ''' Returns the Document children of the given element's Documents child, or of the batch
    ''' element's when none is given.
    ''' </summary>
    Private Function GetDocuments(Optional ByVal oFolder As DBLiteOpt.ACDataElement = Nothing) As DBLiteOpt.ACDataElementCollection


        Dim oDocumentsElement As DBLiteOpt.ACDataElement
        Dim oDocElements As DBLiteOpt.ACDataElementCollection

        If oFolder Is Nothing Then
            oDocumentsElement = m_oBatchElement.FindChildElementByName("Documents")
        Else
            oDocumentsElement = oFolder.FindChildElementByName("Documents")
        End If

        oDocElements = oDocumentsElement.FindChildElementsByName("Document")

        Return oDocElements
    End Function

    ''' <summary>
    ''' An exception while finding the Folders child returns Nothing, which InitializeFolders treats
    ''' as no folders.
    ''' </summary>
    Private Function GetFolders(Optional ByVal oFolder As DBLiteOpt.ACDataElement = Nothing) As DBLiteOpt.ACDataElementCollection


        Dim oFoldersElement As DBLiteOpt.ACDataElement
        Dim oFoldersElemColl As DBLiteOpt.ACDataElementCollection

        If oFolder Is Nothing Then
            Try
                oFoldersElement = m_oBatchElement.FindChildElementByName("Folders")
            Catch exx As Exception
                Return Nothing
            End Try
        Else
            Try
                oFoldersElement = oFolder.FindChildElementByName("Folders")
            Catch exx As Exception
                Return Nothing
            End Try

        End If

        oFoldersElemColl = oFoldersElement.FindChildElementsByName("Folder")

        Return oFoldersElemColl
    End Function

#Region "Batch Modules"
    ''' <summary>
    ''' Builds one ACBatchModule per BatchModule element in XML order; PartialBatchRelease and
    ''' GetPreviousQueue walk that order.
    ''' </summary>
    Private Sub InitializeBatchModules()
        m_oBatchModules = New List(Of ACBatchModule)

        Dim oBatchModulesElement As DBLiteOpt.ACDataElement
        Dim oBatchModuleElements As DBLiteOpt.ACDataElementCollection
        Dim oBatchModuleElement As DBLiteOpt.ACDataElement

        Dim i As Integer

        oBatchModulesElement = m_oBatchElement.FindChildElementByName("BatchModules")
        oBatchModuleElements = oBatchModulesElement.FindChildElementsByName("BatchModule")

        For i = 1 To oBatchModuleElements.Count
            oBatchModuleElement = CType(oBatchModuleElements.Item(i), DBLiteOpt.ACDataElement)
            Dim oACBatchModule As ACBatchModule = New ACBatchModule(oBatchModuleElement)
            m_oBatchModules.Add(oACBatchModule)
        Next i


    End Sub

#End Region

    ''' <summary>
    ''' Replaces the field list with one ACBatchField per BatchField element, keyed by the field's
    ''' Name.
    ''' </summary>
    Private Sub InitializeBatchFields()

        Dim i As Integer
        Dim nBatchFldQty As Integer
        Dim oBatchFieldElement As DBLiteOpt.ACDataElement
        Dim oBatchFieldElements As DBLiteOpt.ACDataElementCollection
        Dim oBatchFieldsElement As DBLiteOpt.ACDataElement

        Dim oACBatchField As ACBatchField


        m_BatchFieldList = New DiagnosticSortedList(Of String, ACBatchField)

        oBatchFieldsElement = m_oBatchElement.FindChildElementByName("BatchFields")
        oBatchFieldElements = oBatchFieldsElement.FindChildElementsByName("BatchField")
        nBatchFldQty = oBatchFieldElements.Count

        For i = 1 To nBatchFldQty
            oBatchFieldElement = CType(oBatchFieldElements.Item(i), DBLiteOpt.ACDataElement)

            oACBatchField = New ACBatchField(oBatchFieldElement)

            m_BatchFieldList.Add(oACBatchField.Name, oACBatchField)
        Next i
    End Sub

    ''' <summary>
    ''' Loads history entries in XML order, so the last XML entry is the one OperatorUserID reads.
    ''' </summary>
    Private Sub InitializeBatchHistoryEntries()

        Dim i As Integer
        Dim nBatchFldQty As Integer
        Dim oBatchHistoryEntryElement As DBLiteOpt.ACDataElement
        Dim oBatchHistoryEntryElements As DBLiteOpt.ACDataElementCollection
        Dim oBatchHistoryEntriesElement As DBLiteOpt.ACDataElement

        Dim oACBatchHistoryEntry As ACBatchHistoryEntry

        m_BatchHistoryEntryList = New List(Of ACBatchHistoryEntry)

        oBatchHistoryEntriesElement = m_oBatchElement.FindChildElementByName("BatchHistoryEntries")
        oBatchHistoryEntryElements = oBatchHistoryEntriesElement.FindChildElementsByName("BatchHistoryEntry")
        nBatchFldQty = oBatchHistoryEntryElements.Count

        For i = 1 To nBatchFldQty
            oBatchHistoryEntryElement = CType(oBatchHistoryEntryElements.Item(i), DBLiteOpt.ACDataElement)

            oACBatchHistoryEntry = New ACBatchHistoryEntry(oBatchHistoryEntryElement)

            m_BatchHistoryEntryList.Add(oACBatchHistoryEntry)
        Next i
    End Sub

    '* COM array to pages
    Private Sub InitializePages()

        ' Page numbers passed to InternalCreatePage are the 1-based collection positions, so they
        ' shift whenever pages are added or moved and this runs again.
        Dim oPagesElemColl As DBLiteOpt.ACDataElementCollection
        Dim oACPage As ACPage
        Dim i As Integer
        Dim oPageElement As DBLiteOpt.ACDataElement


        ' A Nothing result leaves m_PageList empty.
        oPagesElemColl = modXML.GetPages(m_oBatchElement)
        m_PageList = New List(Of ACPage)

        If oPagesElemColl Is Nothing = False Then
            For i = 1 To oPagesElemColl.Count
                oPageElement = oPagesElemColl.Item(i)
                oACPage = InternalCreatePage(CType(oPageElement, DBLiteOpt.ACDataElement), i)
                m_PageList.Add(oACPage)
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the loose pages only.
    ''' </summary>
    Public Sub RefreshLoosePages()
        InitializePages()
    End Sub

    ''' <summary>
    ''' Resets both document lists to batch-level documents; folder documents return to the indexed
    ''' list only when InitializeFolders runs, as Refresh does.
    ''' </summary>
    Public Sub RefreshBatchDocuments()
        InitializeDocuments()
    End Sub

    Private Sub InitializeDocuments()

        Dim oDocsElemColl As DBLiteOpt.ACDataElementCollection
        Dim oACDoc As ACDocument
        Dim i As Integer
        Dim oDocElement As DBLiteOpt.ACDataElement

        ' Both lists are replaced rather than cleared, so references held elsewhere to the old
        ' lists keep the old contents.
        m_DocumentList = New List(Of ACDocument)
        m_IndexedDocumentList = New List(Of ACDocument)

        oDocsElemColl = GetDocuments()
        If oDocsElemColl Is Nothing = False Then
            For i = 1 To oDocsElemColl.Count
                oDocElement = oDocsElemColl.Item(i)
                ' The internal index is the indexed count before any add; released documents get a
                ' wrapper but are not added, so they take no index.
                oACDoc = InternalCreateDocument(CType(oDocElement, DBLiteOpt.ACDataElement), m_IndexedDocumentList.Count, Me)
                '* KC-10 Upgrade
                If Me.UniqueIdAvailable Then oACDoc.GenerateUniqueID()
                If Not oACDoc.Released Then
                    '* The list which represents "documents not within folders" at the ACBatch level (grandparent)
                    '* Only this list would be cleared and repopulated during refreshes
                    m_DocumentList.Add(oACDoc)
                    '* The cumulative list of documents. Flattens folders and documents within folders
                    m_IndexedDocumentList.Add(oACDoc)
                End If
            Next i
        End If

    End Sub

    Private Sub InitializeFolders()

        Dim oFldElemColl As DBLiteOpt.ACDataElementCollection
        Dim oFldElement As DBLiteOpt.ACDataElement
        Dim oACFld As ACFolder
        Dim i, j, k As Integer

        ' Rebuilds both folder lists from the batch element's top-level Folder children.
        m_FolderList = New List(Of ACFolder)
        m_IndexedFolderList = New List(Of ACFolder)

        oFldElemColl = GetFolders(m_oBatchElement)
        If oFldElemColl Is Nothing = False Then
            For i = 1 To oFldElemColl.Count
                oFldElement = oFldElemColl.Item(i)

                ' A top-level folder takes its internal index from the factory argument, while its
                ' descendants from GetAllFolders are appended right after it and given indices
                ' with SetInternalIndex, so each folder's index matches its indexed position.
                oACFld = InternalCreateFolder(CType(oFldElement, DBLiteOpt.ACDataElement), m_IndexedFolderList.Count, Me)

                '* Flatten the folder tree
                m_IndexedFolderList.Add(oACFld)

                '*Create child folder array
                ' it is handled as a read write recursive property
                Dim oSubFolders As List(Of ACFolder)
                oSubFolders = oACFld.GetAllFolders()

                If oSubFolders Is Nothing = False Then
                    For j = 0 To oSubFolders.Count - 1
                        Dim oSubFolder As ACFolder = CType(oSubFolders.Item(j), ACFolder)
                        m_IndexedFolderList.Add(oSubFolder)
                        oSubFolder.SetInternalIndex(m_IndexedFolderList.Count - 1)
                    Next j
                End If

                '* The list which represents "folders" at the ACBatch level (grandparent)
                '* Only this list would be cleared and repopulated during refreshes
                m_FolderList.Add(oACFld)

                ''* Create part (or whole) "indexed" document list if needed

                Dim oDocuments As List(Of ACDocument)
                ' Documents from GetAllDocuments are appended after the batch-level ones loaded
                ' earlier and renumbered to their positions in the indexed list.
                oDocuments = oACFld.GetAllDocuments()

                If oDocuments Is Nothing = False Then
                    For k = 0 To oDocuments.Count - 1
                        Dim oDocument As ACDocument = CType(oDocuments.Item(k), ACDocument)
                        m_IndexedDocumentList.Add(oDocument)
                        oDocument.SetInternalIndex(m_IndexedDocumentList.Count - 1)
                    Next k
                End If
            Next i
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Reloads pages, documents and folders in the order InitBatchStructure uses; batch fields,
    ''' history entries and modules are kept.
    ''' </summary>
    Public Sub Refresh()
        InitializePages()
        InitializeDocuments()
        InitializeFolders()
    End Sub

End Class
