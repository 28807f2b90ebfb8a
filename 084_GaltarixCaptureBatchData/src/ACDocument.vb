' Wraps one document element of a capture batch and keeps in-memory views of it that must stay in
' step with the element tree. These views are a few cached attributes, a 1-based page list built
' by the derived class through LoadPages, and index-field and table lists built lazily on first
' access. The field and table lists are dropped whenever the element or the form type changes.
' Page operations first move the page elements in the data tree, then either patch the page list
' and renumber PageIndex or rebuild it through LoadPages. Keystroke counters and the completed
' flag build up in memory and reach the element only in SaveStatistics. Index-field changes are
' written in one call through InitializeBulkUpdate, QueueFieldForBulkUpdate and CommitBulkUpdate,
' in that order.
Imports System.Xml
Imports Galtarix.Capture.BackEnd
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.CaptureModule
Imports Galtarix.Capture.Common
Imports Galtarix.Capture.Database
Imports Galtarix.Capture.DBLiteOpt
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Mailroom.Logger
Imports k = Galtarix.Capture.BackEnd.Settings

Public MustInherit Class ACDocument

#Region "Constants"

    ''' <summary>
    ''' Attribute names read from and written to the document data element; RejectNote, Note,
    ''' AppendNote and ClearNote all share the Note attribute.
    ''' </summary>
    Public Const ATTRIBVAL_NOTE As String = "Note"
    Public Const ATTRIBVAL_REJECTED As String = "Rejected"
    Public Const ATTRIBVAL_RELEASED As String = "Released"
    Public Const ATTRIBVAL_FORMTYPENAME As String = "FormTypeName"
    Public Const ATTRIBVAL_ORDERNUMBER As String = "OrderNumber"
    Public Const ATTRIBVAL_UNIQUEID As String = "UniqueID"
    ''' <summary>
    ''' Element and attribute names used by GetDataElementByIndex to find this document again inside
    ''' its parent's Documents collection.
    ''' </summary>
    Public Const XML_Name As String = "Document"
    Public Const XML_Collection As String = "Documents"
    Public Const XML_OrderNumber As String = "OrderNumber"

#Region "Statistics Attributes"

    ''' <summary>
    ''' Attribute names that SaveStatistics writes from the in-memory counters; the spelling of
    ''' BarKeyStorkes is part of the attribute name and must match the stored data.
    ''' </summary>
    Public Const ATTRIBVAL_Completed As String = "Completed"
    Public Const ATTRIBVAL_ManualKeyStrokes As String = "ManualKeyStrokes"
    Public Const ATTRIBVAL_OCRKeyStrokes As String = "OCRKeyStrokes"
    Public Const ATTRIBVAL_ICRKeyStrokes As String = "ICRKeyStrokes"
    Public Const ATTRIBVAL_OMRKeyStrokes As String = "OMRKeyStrokes"
    Public Const ATTRIBVAL_BarKeyStorkes As String = "BarKeyStorkes"
    Public Const ATTRIBVAL_BatchDocGUID As String = "BatchDocGUID"

#End Region

    ''' <summary>
    ''' Written only when the data model has this attribute, which the constructor checks once
    ''' through sm_ProcessingTimeSupported.
    ''' </summary>
    Public Const ATTRIBVAL_PROCESSING_TIME As String = "ProcessingTime"

#End Region

#Region "Member variablen"

    ''' <summary>
    ''' The element all attribute reads and writes go through; Refresh rebinds it and SetRemoved
    ''' clears it to Nothing.
    ''' </summary>
    Private m_oDocumentElement As IACDataElement
    Private m_FormTypeName As String
    Private m_strOrderNumber As String
    ''' <summary>
    ''' Holds -1 only until the constructor's RefreshAttibutes call replaces it with the stored
    ''' UniqueID attribute.
    ''' </summary>
    Private m_strUniqueID As String = "-1"
    Private m_bReleased As Boolean
    Private m_oParentFolder As ACFolder
    ''' <summary>
    ''' Page wrappers in document order; a page's PageIndex is its list position plus one, and every
    ''' member that changes the list renumbers or reloads it.
    ''' </summary>
    Private m_vPages As List(Of ACPage)
    ''' <summary>
    ''' Built on first use by InitializeTables and set back to Nothing by UninitializeTables, so
    ''' Nothing means not loaded, not empty.
    ''' </summary>
    Private m_vTables As List(Of ACTable)
    ''' <summary>
    ''' Keyed by index field name and lazily filled by InitializeFields; Nothing means the fields
    ''' must be read again from the element.
    ''' </summary>
    Private m_IndexFields As DiagnosticSortedList(Of String, ACIndexField)
    ''' <summary>
    ''' Owning batch, used for the batch-level Pages collection, unique ID generation and batch
    ''' counters.
    ''' </summary>
    Private m_oACBatch As ACBatch
    ''' <summary>
    ''' Set by SetRemoved; the flag is not cleared again anywhere in this class.
    ''' </summary>
    Private m_bDeleted As Boolean = False
    Private m_bCompleted As Boolean = False

#Region "Statistics"

    ''' <summary>
    ''' Keystroke counts since the last SaveStatistics call, which writes any positive count and
    ''' resets it to zero.
    ''' </summary>
    Private m_nManualKeyStrokes As Integer = 0
    Private m_nOCRKeyStrokes As Integer = 0
    Private m_nICRKeyStrokes As Integer = 0
    Private m_nOMRKeyStrokes As Integer = 0
    Private m_nBarKeyStorkes As Integer = 0

#End Region

    ''' <summary>
    ''' Batch document GUID read in RefreshAttibutes, stored without brackets.
    ''' </summary>
    Private m_documentGUID As String
    ' the bulk update operation for index fields
    Private m_oBulkUpdateFields As IBulkUpdateDataColl

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Derived classes supply page loading, index handling, field mapping and statistics; LoadPages
    ''' is called from the constructor and whenever the page list must be rebuilt.
    ''' </summary>
    Public MustOverride Sub LoadCSS()
    Public MustOverride Sub LoadPages(ByVal oACBatch As ACBatch, ByVal oACDocument As ACDocument)
    Public MustOverride Sub SetInternalIndex(ByVal nDocIndex As Integer)
    Public MustOverride ReadOnly Property InternalIndex As Integer
    Public MustOverride Function GetMappedFieldList(ByRef useMappedFieldList As Boolean) As IList(Of String)
    Public MustOverride Overloads Sub UpdateStatistics(ByVal setCompletedAttribute As Boolean)

#End Region

#Region "Properties"

    ''' <summary>
    ''' Shared by every instance: the first document constructed decides, from its own element,
    ''' whether any document writes ProcessingTime.
    ''' </summary>
    Private Shared sm_ProcessingTimeSupported As Boolean? = Nothing

#End Region

#Region "Construction / Destruction"

    ''' <summary>
    ''' Order matters: the batch and element are stored before RefreshAttibutes and LoadPages, which
    ''' read them. The parent folder is assigned only after LoadPages, so ParentFolder is still
    ''' Nothing while LoadPages runs.
    ''' </summary>
    Public Sub New(ByVal documentElement As IACDataElement, ByVal acBatch As ACBatch, Optional ByVal acFolder As ACFolder = Nothing)
        BatchLogger.LogDebug("ACDocument", "CTOR", $"Initialize KC document for batch: {acBatch.Name}", MethodStartEnd.Start)
        ' reset values from previous document
        m_bCompleted = False
        ' Cache batch data and set member vars
        m_oACBatch = acBatch
        m_oDocumentElement = documentElement
        ' get attributes
        RefreshAttibutes()
        ' create pages
        LoadPages(acBatch, Me)
        m_oParentFolder = acFolder

        ' Checked once per process; later documents keep the first answer even if their element
        ' differs.
        If Not sm_ProcessingTimeSupported.HasValue Then
            sm_ProcessingTimeSupported = documentElement.AttributeExists(ATTRIBVAL_PROCESSING_TIME)
        End If
        BatchLogger.LogDebug("ACDocument", "CTOR", $"Initialize KC document for batch: {acBatch.Name}", MethodStartEnd.End)
    End Sub

#End Region

#Region "Statistics"

    Public WriteOnly Property ProcessingTime As Integer
        Set(value As Integer)
            ' A Nullable Boolean in an If counts as False when it has no value; by now a
            ' constructor has set it. The value is logged either way.
            If sm_ProcessingTimeSupported Then
                m_oDocumentElement.AttributeValue(ATTRIBVAL_PROCESSING_TIME) = value.ToString()
            End If
            BatchLogger.LogDebug("ACDocument", ATTRIBVAL_PROCESSING_TIME, $"Processing time for this document: {value} ms")
        End Set
    End Property


    ''' <summary>
    ''' Counts only accumulate here; nothing reaches the element until SaveStatistics.
    ''' </summary>
    Public Sub IncrementManualKeyStrokes(Optional ByVal nCount As Integer = 1)
        m_nManualKeyStrokes += nCount
    End Sub

    Public Sub IncrementOCRKeyStrokes(Optional ByVal nCount As Integer = 1)
        m_nOCRKeyStrokes += nCount
    End Sub

    Public Sub IncrementICRKeyStrokes(Optional ByVal nCount As Integer = 1)
        m_nICRKeyStrokes += nCount
    End Sub

    Public Sub IncrementOMRKeyStrokes(Optional ByVal nCount As Integer = 1)
        m_nOMRKeyStrokes += nCount
    End Sub

    Public Sub IncrementBarKeyStorkes(Optional ByVal nCount As Integer = 1)
        m_nBarKeyStorkes += nCount
    End Sub

    ''' <summary>
    ''' Only sets the in-memory flag; SaveStatistics turns it into the Completed attribute.
    ''' </summary>
    Public Sub SetCompleted()
        m_bCompleted = True
        BatchLogger.LogDebug("ACDocument", "SetCompleted", $"Completed: {m_bCompleted}")
    End Sub

#End Region

    ''' <summary>
    ''' Runs only when the batch supports unique IDs and the cached ID is exactly "0"; once a new ID
    ''' is stored and cached, further calls do nothing. A document whose ID is still -1 or any other
    ''' value is left alone.
    ''' </summary>
    Public Sub GenerateUniqueID()
        If m_oACBatch.UniqueIdAvailable Then
            If UniqueID = "0" Then
                m_strUniqueID = ACBatch.ACDBBatch.GenerateDocumentUniqueID2().ToString()
                DataElement.AttributeValue(ATTRIBVAL_UNIQUEID) = m_strUniqueID
            End If
        End If
    End Sub

    ''' <summary>
    ''' UpdateStatistics runs first so the derived class can set or add to the counters before they
    ''' are written. Each positive counter overwrites its attribute with the count gathered since
    ''' the last save and is then reset, and a zero counter leaves its attribute untouched. For
    ''' example, 5 manual keystrokes are written as 5, and a later save after 2 more writes 2.
    ''' </summary>
    Friend Sub SaveStatistics(ByVal setCompletedAttribute As Boolean)
        Me.UpdateStatistics(setCompletedAttribute)

        If m_nManualKeyStrokes > 0 Then
            m_oDocumentElement.AttributeValue(ATTRIBVAL_ManualKeyStrokes) = m_nManualKeyStrokes
            m_nManualKeyStrokes = 0
        End If

        If m_nOCRKeyStrokes > 0 Then
            m_oDocumentElement.AttributeValue(ATTRIBVAL_OCRKeyStrokes) = m_nOCRKeyStrokes
            m_nOCRKeyStrokes = 0
        End If

        If m_nICRKeyStrokes > 0 Then
            m_oDocumentElement.AttributeValue(ATTRIBVAL_ICRKeyStrokes) = m_nICRKeyStrokes
            m_nICRKeyStrokes = 0
        End If

        If m_nOMRKeyStrokes > 0 Then
            m_oDocumentElement.AttributeValue(ATTRIBVAL_OMRKeyStrokes) = m_nOMRKeyStrokes
            m_nOMRKeyStrokes = 0
        End If

        If m_nBarKeyStorkes > 0 Then
            m_oDocumentElement.AttributeValue(ATTRIBVAL_BarKeyStorkes) = m_nBarKeyStorkes
            m_nBarKeyStorkes = 0
        End If

        ' Completed is only ever set to true here, never back to false.
        If (m_bCompleted) Then
            m_oDocumentElement.AttributeValue(ATTRIBVAL_Completed) = BoolConverter.ConvertBack(True)
        End If

        ' Runs after the resets above, so every count that was written shows as 0 in this log
        ' line.
        BatchLogger.LogDebug("ACDocument", "SaveStatistics",
                             $"ManualKeyStrokes: {m_nManualKeyStrokes}, ICR KeyStrokes: {m_nICRKeyStrokes}, OCR KeyStrokes: {m_nOCRKeyStrokes}, OMR KeyStrokes: {m_nOMRKeyStrokes}, Bar KeyStrokes: {m_nBarKeyStorkes}")

    End Sub

    ''' <summary>
    ''' Creates a Page element in the batch-level Pages collection, fills its attributes and then
    ''' moves it into this document's Pages. Returns the new page's 1-based position, and rebuilds
    ''' the page list through LoadPages.
    ''' </summary>
    Public Function AddPage(ByVal pageImage As Cascade.Image.CscImage, ByVal pageFilename As String, ByVal GUID As String, Optional ByVal nPos As Integer = -1) As Integer
        Dim oNewPageElement As IACDataElement
        Dim oPageCollectionElement As IACDataElement
        BatchLogger.LogDebug("ACDocument", "AddPage", $"Add page by a given filename to the specified position. PageFileName: {pageFilename};GUID: {GUID}", MethodStartEnd.Start)

        ' Without reporting support or with no GUID, the element is created without an ID;
        ' otherwise the GUID is converted to the capture format and used as the element ID.
        If Not m_oACBatch.SupportsReporting OrElse String.IsNullOrEmpty(GUID) Then
            BatchLogger.LogDebug("ACDocument", "AddPage", $"Batch does not support reporting")
            BatchLogger.LogInformation("ACDocument", "AddPage", "Create child page element", MethodStartEnd.Start)
            oPageCollectionElement = m_oACBatch.BatchElement.FindChildElementByName("Pages")
            oNewPageElement = oPageCollectionElement.CreateChildElement("Page")
            BatchLogger.LogInformation("ACDocument", "AddPage", "Create child page element", MethodStartEnd.End)
        Else
            BatchLogger.LogDebug("ACDocument", "AddPage", $"Batch supports reporting")
            BatchLogger.LogInformation("ACDocument", "AddPage", "Create child page element", MethodStartEnd.Start)
            oPageCollectionElement = m_oACBatch.BatchElement.FindChildElementByName("Pages")
            GUID = GuidConverter.FormatForCapture(GUID)
            oNewPageElement = oPageCollectionElement.CreateChildElement2("Page", GUID)
            BatchLogger.LogInformation("ACDocument", "AddPage", "Create child page element", MethodStartEnd.End)
        End If
        oNewPageElement.AttributeValue("ImageFile") = pageFilename

        BatchLogger.LogDebug("ACDocument", "AddPage", "Specify the values for horizontal dpi, Vertical dpi and color image")

        ' Image attributes apply only to pages that are not electronic documents.
        If Not ACPage.GetIsEDocument(oNewPageElement) Then
            oNewPageElement.AttributeValue("HorzDpi") = CInt(pageImage.XResolution)
            oNewPageElement.AttributeValue("VertDpi") = CInt(pageImage.YResolution)

            ' Counts as colour when samples are 8 bits and there are 3 or 1 samples per pixel. A
            ' 24-bit RGB image (3 x 8) and an 8-bit single-sample image are both flagged; a 1-bit
            ' image is not.
            Dim bIsColor As Boolean = (pageImage.BitsPerSample = 8) And ((pageImage.SamplesPerPixel = 3) Or (pageImage.SamplesPerPixel = 1))

            oNewPageElement.AttributeValue("ColorImage") = BoolConverter.ConvertBack(bIsColor)
        End If

        ' Counted while the new element still sits in the batch-level collection, so this is the
        ' document's page count before the insert.
        Dim oPageElements = GetPages()
        Dim lastPageNumber = oPageElements.Count

        ' Sometimes we need to insert a page to a particular position (Use case Page Revert)
        If nPos > -1 Then
            ' Positions are 1-based, so 0 is treated as the first page. Example: with 3 pages,
            ' nPos 2 places the new page before the current second page and returns 2. nPos 5
            ' appends it and returns 4.
            If nPos = 0 Then nPos = 1
            If nPos > lastPageNumber Then
                ' Add page after selected page 
                BatchLogger.LogInformation("ACDocument", "AddPage", "Add page after selected page")
                oPageCollectionElement = Me.m_oDocumentElement.FindChildElementByName("Pages")
                oNewPageElement.MoveToBack(oPageCollectionElement)
                lastPageNumber = oPageCollectionElement.FindChildElementsByName("Page").Count
            Else
                ' Add page before selected page 
                BatchLogger.LogInformation("ACDocument", "AddPage", "Add page before selected page")
                ' The collection is indexed from 1, so Item(nPos) is the page that will follow the
                ' new one.
                oNewPageElement.MoveElementBefore(oPageElements.Item(nPos))
                lastPageNumber = nPos
            End If
        Else
            ' Add page after selected page 
            BatchLogger.LogInformation("ACDocument", "AddPage", "Add page after selected page")
            oPageCollectionElement = Me.m_oDocumentElement.FindChildElementByName("Pages")
            oNewPageElement.MoveToBack(oPageCollectionElement)
            lastPageNumber = oPageCollectionElement.FindChildElementsByName("Page").Count
        End If
        ' Every added page counts as scanned for the batch, whichever branch placed it.
        m_oACBatch.IncrementPagesScanned(1)
        LoadPages(m_oACBatch, Me)
        BatchLogger.LogDebug("ACDocument", "AddPage", $"Add page by a given filename to the specified position. PageFileName: {pageFilename};GUID: {GUID}", MethodStartEnd.End)
        Return lastPageNumber
    End Function

#Region "Methods"

    ''' <summary>
    ''' Reads the page elements straight from the document's Pages child, not from the cached page
    ''' list.
    ''' </summary>
    Private Function GetPages() As IACDataElementCollection
        BatchLogger.LogDebug("ACDocument", "GetPages", "Get pages")
        Return m_oDocumentElement.FindChildElementByName("Pages").FindChildElementsByName("Page")
    End Function

#Region "Page / Document Movement"

    ''' <summary>
    ''' Fetches the page from the source document before moving it, because it is still listed
    ''' there. The page is then placed in this document, which is not in this list so nothing is
    ''' removed here. Finally the source's list drops it and renumbers its remaining pages.
    ''' </summary>
    Public Sub MovePage(ByVal oSrcACDoc As ACDocument, ByVal nFromPageIndex As Integer, ByVal nToPageIndex As Integer)
        BatchLogger.LogDebug("ACDocument", "MovePage", "Move page to the specified position of the current document")
        Dim oPageToMove = oSrcACDoc.Page(nFromPageIndex)
        MovePage(oPageToMove, nToPageIndex)
        oSrcACDoc.RemovePageFromList(oPageToMove)
    End Sub

    Public Sub MovePage(ByVal nMovedPageIndex As Integer, ByVal nToPageIndex As Integer)
        BatchLogger.LogDebug("ACDocument", "MovePage", "Move page by index to a new position in the current document")
        Dim oMovedPage = Me.Page(nMovedPageIndex)
        MovePage(oMovedPage, nToPageIndex)
    End Sub

    Public Sub MovePage(ByVal oACPage As ACPage, ByVal oBeforeACPage As ACPage)
        BatchLogger.LogDebug("ACDocument", "MovePage", "Move specified page before the given page object")
        ' IndexOf + 1 turns the target page's 0-based list slot into the 1-based position the
        ' other overload expects. Example: in A, B, C, D, moving A before C gives 3, lowered to 2
        ' below. After A is removed, position 2 is C, so the result is B, A, C, D.
        Dim nIndex = m_vPages.IndexOf(oBeforeACPage) + 1
        ' A page placed earlier in this list is removed first, which shifts the target down by one.
        Dim nOwnIndex = m_vPages.IndexOf(oACPage)
        If nOwnIndex >= 0 AndAlso nOwnIndex < nIndex - 1 Then nIndex -= 1
        MovePage(oACPage, nIndex)
    End Sub

    ''' <summary>
    ''' nToIndex is a 1-based position counted after the page has been taken out of this list.
    ''' Example: A, B, C with C moved to 1 becomes A, B, then C is put before A, giving C, A, B.
    ''' Moving A to 3 becomes B, C, and since 3 exceeds the count A is appended, giving B, C, A.
    ''' </summary>
    Public Sub MovePage(ByVal oACPage As ACPage, ByVal nToIndex As Integer)
        BatchLogger.LogDebug("ACDocument", "MovePage", "Moves specified page to a new position in the current document", MethodStartEnd.Start)

        ' The page may come from another document, in which case it is not in this list and only
        ' gets inserted.
        If m_vPages.Contains(oACPage) Then m_vPages.Remove(oACPage)

        BatchLogger.LogDebug("ACDocument", "MovePage", "Find page child element by name")
        Dim pagesParent = m_oDocumentElement.FindChildElementByName("Pages")
        If (nToIndex > m_vPages.Count) Then
            BatchLogger.LogInformation("ACDocument", "MovePage", "Add page after selected page")
            ' Add to last
            oACPage.DataElement.MoveToBack(pagesParent)
            m_vPages.Add(oACPage)
        Else
            BatchLogger.LogInformation("ACDocument", "MovePage", "Add page before selected page")
            ' Add before selected page 
            Dim afterPage = m_vPages(nToIndex - 1)
            oACPage.DataElement.MoveElementBefore(afterPage.DataElement)
            Dim nIndexOfAfterPage = m_vPages.IndexOf(afterPage)
            m_vPages.Insert(nIndexOfAfterPage, oACPage)
        End If

        ' Every page is renumbered because a move can shift pages on both sides of the old and new
        ' positions.
        For i = 0 To m_vPages.Count - 1
            m_vPages(i).PageIndex = i + 1
        Next
        BatchLogger.LogDebug("ACDocument", "MovePage", "Moves specified page to a new position in the current document", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Only the in-memory list changes; the page element itself is not touched. IndexOf + 1 equals
    ''' i + 1 here, so pages are numbered 1 to Count.
    ''' </summary>
    Public Sub RemovePageFromList(ByVal oACPage As ACPage)
        BatchLogger.LogDebug("ACDocument", "RemovePageFromList", "Remove the specified object from the internal page list of the document")

        m_vPages.Remove(oACPage)

        For i = 0 To m_vPages.Count - 1
            Dim oAffectedPage As ACPage = m_vPages(i)
            oAffectedPage.PageIndex = m_vPages.IndexOf(oAffectedPage) + 1
        Next
    End Sub

#End Region

#End Region

#Region "Properties"

    Public ReadOnly Property ACBatch() As ACBatch
        Get
            Return m_oACBatch
        End Get
    End Property

    ''' <summary>
    ''' Re-reads the cached attributes first so the current OrderNumber is used to find the element
    ''' again. The search looks in the parent folder's Documents collection, or the batch's when the
    ''' document has no folder. The found element is then rebound through Refresh(element).
    ''' </summary>
    Public Sub Refresh()
        RefreshAttibutes()
        Dim oParent As IACDataElement
        If m_oParentFolder Is Nothing Then
            oParent = GetDataElementByIndex(m_oACBatch.BatchElement)
        Else
            oParent = GetDataElementByIndex(m_oParentFolder.DataElement)
        End If
        Refresh(oParent)
    End Sub

    ''' <summary>
    ''' Despite the name, the match is on the OrderNumber attribute of Document elements, not on
    ''' position.
    ''' </summary>
    Private Function GetDataElementByIndex(ByVal oParent As IACDataElement) As IACDataElement
        BatchLogger.LogDebug("ACDocument", "GetDataElementByIndex", "Get KC data element by index")
        Return oParent.FindChildElementByName(XML_Collection).FindChildElementByAttribute(XML_Name, XML_OrderNumber, OrderNumber)
    End Function

    ''' <summary>
    ''' Every cached view is dropped before the element is swapped, so fields, tables and pages are
    ''' read again from the new element rather than the old one.
    ''' </summary>
    Public Sub Refresh(ByVal oDocumentElement As IACDataElement)
        BatchLogger.LogDebug("ACDocument", "Refresh", "Refreshes the current object with the given KC data element")
        ' Because a document may be moved between folders the document has to be explicitely relocated
        UninitializeFields()
        UninitializeTables()
        UninitializePages()
        m_oDocumentElement = oDocumentElement
        RefreshAttibutes()
        LoadPages(m_oACBatch, Me)
    End Sub

    Private Sub UninitializePages()
        If m_vPages IsNot Nothing Then
            BatchLogger.LogDebug("ACDocument", "UninitializePages", "Uninitializing pages")
            m_vPages.Clear()
            m_vPages = Nothing
        End If
    End Sub

    ''' <summary>
    ''' nPageIndex is 1-based. Pages before the deleted one keep their numbers, so renumbering
    ''' starts at its old slot. Example: deleting page 2 of 4 gives the pages in list slots 1 and 2
    ''' the numbers 2 and 3.
    ''' </summary>
    Public Sub DeletePage(ByVal nPageIndex As Integer)
        BatchLogger.LogDebug("ACDocument", "DeletePage", $"Delete the specified page. PageIndex: {nPageIndex}", MethodStartEnd.Start)

        Dim oPage = m_vPages(nPageIndex - 1)
        oPage.Delete
        m_vPages.Remove(oPage)
        For i = nPageIndex - 1 To m_vPages.Count - 1
            oPage = m_vPages(i)
            oPage.PageIndex = i + 1
        Next
        BatchLogger.LogDebug("ACDocument", "DeletePage", $"Delete the specified page. PageIndex: {nPageIndex}", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Positions the element before the page currently at nInsertIndex (1-based), or at the end
    ''' when nInsertIndex exceeds the page count.
    ''' </summary>
    Public Sub InsertPage(ByVal oPageElement As IACDataElement, ByVal nInsertIndex As Integer)
        BatchLogger.LogDebug("ACDocument", "InsertPage", $"Inserts given page element at the specified position. InsertIndex: {nInsertIndex}", MethodStartEnd.Start)

        Dim pagesParent = m_oDocumentElement.FindChildElementByName("Pages")
        If (nInsertIndex > m_vPages.Count) Then
            BatchLogger.LogInformation("ACDocument", "InsertPage", "Insert page after selected page")
            ' Add to last
            oPageElement.MoveToBack(pagesParent)
        Else
            BatchLogger.LogInformation("ACDocument", "InsertPage", "Insert page before selected page")
            ' Insert page before selected page 
            Dim afterPage As IACDataElement = m_vPages(nInsertIndex - 1).DataElement
            oPageElement.MoveElementBefore(afterPage)
        End If

        ' The list is not patched; it is dropped and LoadPages rebuilds the page wrappers from the
        ' new element order.
        m_vPages = Nothing
        LoadPages(m_oACBatch, Me)

        BatchLogger.LogDebug("ACDocument", "InsertPage", $"Inserts given page element at the specified position. InsertIndex: {nInsertIndex}", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Refreshes only the cached attribute fields; pages, fields and tables are left as they are.
    ''' </summary>
    Public Sub RefreshAttibutes()
        BatchLogger.LogDebug("ACDocument", "RefreshAttibutes", "Refresh attribute values of the document")
        ' Read changeable attributes
        m_FormTypeName = m_oDocumentElement.AttributeValue(ATTRIBVAL_FORMTYPENAME)
        m_strOrderNumber = m_oDocumentElement.AttributeValue(ATTRIBVAL_ORDERNUMBER)
        m_bReleased = BoolConverter.Convert(m_oDocumentElement.AttributeValue(ATTRIBVAL_RELEASED))
        m_strUniqueID = m_oDocumentElement.AttributeValue(ATTRIBVAL_UNIQUEID)
        m_documentGUID = GuidConverter.FormatWithoutBrackets(m_oDocumentElement.AttributeValue(ATTRIBVAL_BatchDocGUID))
    End Sub

    Public Property ParentFolder() As ACFolder
        Get
            Return m_oParentFolder
        End Get
        Set(ByVal Value As ACFolder)
            m_oParentFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the page list with a new empty one and returns that same list, so anything added to
    ''' the result fills this document's pages.
    ''' </summary>
    Protected Function CreatePageArray() As List(Of ACPage)
        m_vPages = New List(Of ACPage)
        Return m_vPages
    End Function

    Public ReadOnly Property PageCount() As Integer
        Get
            Return m_vPages.Count
        End Get
    End Property

    ''' <summary>
    ''' Default property with a 1-based index: Page(1) is the list's item 0.
    ''' </summary>
    Default Public ReadOnly Property Page(ByVal index As Integer) As ACPage
        Get
            Return m_vPages(index - 1)
        End Get
    End Property

    Public ReadOnly Property PageElement(ByVal index As Integer) As IACDataElement
        Get
            Return m_vPages(index - 1).DataElement
        End Get
    End Property

#Region "CSS"

    ''' <summary>
    ''' CSS values are kept in the document element's custom storage strings, and useUtf7Encoding
    ''' must match on read and write for the value to round-trip.
    ''' </summary>
    Public Function GetCssValue(ByVal cssName As String, ByVal useUtf7Encoding As Boolean) As String
        Return CustomStorageStringAccessor.GetValue(m_oDocumentElement, CustomStorageStringType.CSS, cssName, useUtf7Encoding)
    End Function

    Public Sub SetCssValue(ByVal cssName As String, ByVal value As String, ByVal useUtf7Encoding As Boolean)
        CustomStorageStringAccessor.SetValue(m_oDocumentElement, CustomStorageStringType.CSS, cssName, value, useUtf7Encoding)
    End Sub

    Public Function GetCssCount() As Integer
        Return CustomStorageStringAccessor.GetCount(m_oDocumentElement, CustomStorageStringType.CSS)
    End Function

    ''' <summary>
    ''' Results come back through the ByRef name and value parameters.
    ''' </summary>
    Public Sub GetCssByIndex(ByVal index As Integer, ByRef cssName As String, ByRef cssValue As String, ByVal useUtf7Encoding As Boolean)
        CustomStorageStringAccessor.GetElementByIndex(m_oDocumentElement, CustomStorageStringType.CSS, index, cssName, cssValue, useUtf7Encoding)
    End Sub

#End Region

    '*******************************************************************************************   
    'GetTableByIndex
    'Get the wrapped table object for the given index.
    '*******************************************************************************************   
    Public Function GetTableByIndex(ByVal Index As Integer) As ACTable
        ' Index is 1-based; tables are loaded on first use.
        BatchLogger.LogDebug("ACDocument", "GetTableByIndex", "Get the wrapped table object for the given index")
        InitializeTables()
        Return m_vTables(Index - 1)
    End Function

    '*******************************************************************************************   
    'GetTableByName
    'Get the wrapped table object for the given name.
    '*******************************************************************************************   
    Public Function GetTableByName(ByVal sName As String) As ACTable
        ' Linear search by exact name match; returns Nothing when no table matches.
        BatchLogger.LogDebug("ACDocument", "GetTableByName", "Get the wrapped table object for the given name")
        InitializeTables()
        Dim i As Integer
        Dim oTable As ACTable

        For i = 0 To m_vTables.Count - 1
            oTable = m_vTables(i)
            If oTable.Name = sName Then
                Return oTable
            End If
        Next i
        Return Nothing
    End Function

    '*******************************************************************************************   
    'GetFieldCount
    'Get the number of field keys in the document.
    '*******************************************************************************************   
    Public Function GetFieldCount() As Integer
        BatchLogger.LogDebug("ACDocument", "GetFieldCount", "Get the number of field in the document")
        InitializeFields()
        Return m_IndexFields.Count
    End Function

    '*******************************************************************************************   
    'GetTableCount
    'Get the number of available tables in the document
    '*******************************************************************************************   
    Public Function GetTableCount() As Integer
        BatchLogger.LogDebug("ACDocument", "GetTableCount", "Get the number of available tables in the document")
        InitializeTables()
        Return m_vTables.Count
    End Function

    '*******************************************************************************************   
    'GetFieldByIndex
    'Get the field for the given 1-based index /with regard to the index shift/.
    '*******************************************************************************************   
    Public Function GetFieldByIndex(ByVal Index As Integer) As ACIndexField
        ' Index is 1-based into the Values of the loaded field list, which holds only the fields
        ' that passed mapping in InitializeFields.
        BatchLogger.LogDebug("ACDocument", "GetFieldByIndex", "Get the field for the given 1-based index")
        InitializeFields()
        Return m_IndexFields.Values(Index - 1)
    End Function

    '*******************************************************************************************   
    'GetFieldByName
    'Get the field for the requested name.
    '*******************************************************************************************   
    Public Function GetFieldByName(ByVal sName As String) As ACIndexField
        ' Returns Nothing rather than throwing when the name is absent or the field was filtered
        ' out by mapping.
        BatchLogger.LogDebug("ACDocument", "GetFieldByName", "Get the field for the requested name")
        InitializeFields()
        If m_IndexFields.ContainsKey(sName) Then
            Return m_IndexFields.Item(sName)
        Else
            Return Nothing
        End If
    End Function

    '*******************************************************************************************   
    'GetFields
    'Get the complete list of fields fo the document
    '*******************************************************************************************   
    Public Function GetFields() As DiagnosticSortedList(Of String, ACIndexField)
        ' Returns the cached list itself, so it becomes detached from the document once the fields
        ' are uninitialised by Refresh, UnloadFields or a form type change.
        BatchLogger.LogDebug("ACDocument", "GetFields", "Get the complete list of fields fo the document")
        InitializeFields()
        Return m_IndexFields
    End Function

    '*******************************************************************************************   
    'UnloadFields
    'Unload fields of the document
    '*******************************************************************************************   
    Public Sub UnloadFields()
        BatchLogger.LogDebug("ACDocument", "UnloadFields", "Unload fields of the document")
        UninitializeFields()
    End Sub

    '*******************************************************************************************   
    'Unload tables
    'Unload tables of the document
    '*******************************************************************************************   
    Public Sub UnloadTables()
        BatchLogger.LogDebug("ACDocument", "UnloadTables", "Unload tables of the document")
        UninitializeTables()
    End Sub

    '*******************************************************************************************   
    'DataElement
    'Return the represented KC KCDataElement.
    '*******************************************************************************************   
    Public ReadOnly Property DataElement() As IACDataElement
        Get
            Return m_oDocumentElement
        End Get
    End Property

    Public ReadOnly Property DocumentGUID As String
        Get
            Return m_documentGUID
        End Get
    End Property

    Public Property FormTypeName() As String
        Get
            Return m_FormTypeName
        End Get
        Set(ByVal Value As String)
            If (m_FormTypeName <> Value) Then
                ' The batch change counter rises only when both the old and new names are
                ' non-empty. Example: Invoice to Order counts 1; an empty name to Invoice, or
                ' Invoice to empty, counts nothing. Len of Nothing is 0, so a missing old name
                ' counts as empty.
                If Len(m_FormTypeName) > 0 And Len(Value) > 0 Then
                    m_oACBatch.IncrementChangedFormTypes(1)
                End If
                m_oDocumentElement.AttributeValue(ATTRIBVAL_FORMTYPENAME) = Value
                m_FormTypeName = Value
                ' We need to re-initialize tables and fields, if we change the form type
                UninitializeTables()
                UninitializeFields()
            End If
        End Set
    End Property

    Public ReadOnly Property OrderNumber() As String
        Get
            Return m_strOrderNumber
        End Get
    End Property

    Public ReadOnly Property Released() As Boolean
        Get
            Return m_bReleased
        End Get
    End Property

    ''' <summary>
    ''' Same as SetRemoved, plus it counts one deleted document on the batch.
    ''' </summary>
    Friend Sub SetDeleted()
        BatchLogger.LogDebug("ACDocument", "SetDeleted", "Set the current document wrapper to deleted and remove it from all internal lists")
        SetRemoved()
        m_oACBatch.IncrementDocumentsDeleted(1)
    End Sub

    ''' <summary>
    ''' The element reference is cleared before unlinking, so members that read the element can't be
    ''' used on this wrapper afterwards. Only the folder's list or, with no folder, the batch's list
    ''' is updated.
    ''' </summary>
    Friend Sub SetRemoved()
        BatchLogger.LogDebug("ACDocument", "SetRemoved", "Set the current document wrapper to deleted and remove it from all internal lists")
        m_oDocumentElement = Nothing
        m_bDeleted = True

        If m_oParentFolder IsNot Nothing Then
            m_oParentFolder.RemoveDocumentFromList(Me)
        Else
            m_oACBatch.RemoveDocumentFromList(Me)
        End If
    End Sub

    ''' <summary>
    ''' Unlinks the wrapper only; unlike Delete, the data element stays in the batch.
    ''' </summary>
    Public Sub Remove()
        SetRemoved()
    End Sub

    Public Sub Delete()
        BatchLogger.LogDebug("ACDocument", "Delete", "Delete the data element in Capture, clear all internal information about the element and set it to deleted")
        ' The element must be deleted before SetDeleted, because SetRemoved clears the reference
        ' this line uses.
        DataElement.Delete()
        SetDeleted()
    End Sub

    Public ReadOnly Property UniqueID() As String
        Get
            Return m_strUniqueID
        End Get
    End Property

    Public ReadOnly Property IsDeleted() As Boolean
        Get
            Return m_bDeleted
        End Get
    End Property

    ''' <summary>
    ''' Same result as GetTableCount, loading tables on first access.
    ''' </summary>
    Public ReadOnly Property TableCount() As Integer
        Get
            InitializeTables()
            Return m_vTables.Count
        End Get
    End Property

    ''' <summary>
    ''' Moves only the data element; the cached page list and PageIndex values are not updated here.
    ''' </summary>
    Public Sub MoveToFront(ByVal oPageElement As IACDataElement)
        BatchLogger.LogDebug("ACDocument", "MoveToFront", "Move the given page element to the front of the pages collection of this document")
        Dim oPageCollection As IACDataElement = m_oDocumentElement.FindChildElementByName("Pages")
        oPageElement.MoveToFront(oPageCollection)
    End Sub

    Public Sub MoveToBack(ByVal oPageElement As IACDataElement)
        BatchLogger.LogDebug("ACDocument", "MoveToBack", "Moves the given page element to the end of the pages collection of this document")
        Dim oPageCollection As IACDataElement = m_oDocumentElement.FindChildElementByName("Pages")
        oPageElement.MoveToBack(oPageCollection)
    End Sub

    ''' <summary>
    ''' Each source page is appended through InsertPage with PageCount + 1, which always takes the
    ''' append branch. PageCount grows each time because InsertPage reloads this document's pages.
    ''' The source's own page list is not changed in the loop, so Page(i) stays valid. The emptied
    ''' source document is deleted at the end.
    ''' </summary>
    Public Sub MergeWith(ByVal oACDocument As ACDocument)
        BatchLogger.LogDebug("ACDocument", "MergeWith", "Merge given document with the actual one")
        For i As Integer = 1 To oACDocument.PageCount
            Dim oPage = oACDocument.Page(i)
            InsertPage(oPage.DataElement, PageCount + 1)
        Next i
        oACDocument.Delete()
    End Sub


    '*******************************************************************************************   
    'UninitializeFields
    'Destroy the IndexFields and DocumentIndexField objects for this document
    '*******************************************************************************************   
    Private Sub UninitializeFields()
        If m_IndexFields IsNot Nothing Then
            BatchLogger.LogDebug("ACDocument", "UninitializeFields", "Uninitialize fields")
            m_IndexFields.Clear()
            m_IndexFields = Nothing
        End If
    End Sub

    '*******************************************************************************************   
    'InitializeFields
    'Create the IndexFields collection, and a DocumentIndexField 
    'object for each IndexField in the document
    '*******************************************************************************************   
    Private Sub InitializeFields()
        BatchLogger.LogDebug("ACDocument", "InitializeFields", "Initialize fields", MethodStartEnd.Start)
        ' Already loaded: the cached list is reused until something sets it back to Nothing.
        If m_IndexFields IsNot Nothing Then
            BatchLogger.LogDebug("ACDocument", "InitializeFields", $"Fields count: {m_IndexFields.Count}")
            BatchLogger.LogDebug("ACDocument", "InitializeFields", "Initialize fields", MethodStartEnd.End)
            Return
        End If

        m_IndexFields = New DiagnosticSortedList(Of String, ACIndexField)()

        Dim oDocIndexFieldsElem = m_oDocumentElement.FindChildElementByName("IndexFields")
        Dim mappingEnabled As Boolean
        ' GetMappedFieldList sets mappingEnabled through its ByRef argument. When it is False,
        ' every field is taken and the returned list is not consulted.
        Dim mappedFields = GetMappedFieldList(mappingEnabled)
        Dim oIndexFieldElems = oDocIndexFieldsElem.FindChildElementsByName("IndexField")
        Dim nCount = oIndexFieldElems.Count

        For i As Integer = 1 To nCount
            ' The element collection is indexed from 1.
            Dim oIndexFieldElem = oIndexFieldElems(i)
            Dim bIsMapped As Boolean = True
            If (mappingEnabled) Then
                ' With mapping on, a field is kept only if its Name attribute is in the mapped
                ' list.
                bIsMapped = mappedFields.Contains(oIndexFieldElem.AttributeValue("Name"))
            End If

            If bIsMapped Then
                Dim oACIndexField = New ACIndexField(oIndexFieldElem)
                m_IndexFields.Add(oACIndexField.Name, oACIndexField)
            End If
        Next

        BatchLogger.LogDebug("ACDocument", "InitializeFields", "Initialize fields", MethodStartEnd.End)
    End Sub

    Private Sub UninitializeTables()
        If m_vTables IsNot Nothing Then
            BatchLogger.LogDebug("ACDocument", "UninitializeTables", "Uninitialize tables")
            m_vTables.Clear()
            m_vTables = Nothing
        End If
    End Sub

    Private Sub InitializeTables()
        BatchLogger.LogDebug("ACDocument", "InitializeTables", "Initialize tables", MethodStartEnd.Start)
        If m_vTables Is Nothing Then
            ' The list is created before the lookup, so if finding Tables throws, the document is
            ' left with an empty, loaded table list. Later calls then report zero tables instead
            ' of retrying.
            m_vTables = New List(Of ACTable)()

            Dim oDocTablesElem As IACDataElement
            Dim oDocTableElems As IACDataElementCollection
            Dim oDocTableElem As IACDataElement

            Try
                oDocTablesElem = m_oDocumentElement.FindChildElementByName("Tables")
            Catch ex As Exception
                Exit Sub
            End Try
            oDocTableElems = oDocTablesElem.FindChildElementsByName("Table")
            ' A missing Table collection is treated like no tables.
            If oDocTableElems IsNot Nothing Then
                Dim nCount As Integer = oDocTableElems.Count
                Dim oTable As ACTable

                For i As Integer = 1 To nCount
                    oDocTableElem = oDocTableElems(i)
                    oTable = New ACTable(oDocTableElem)
                    m_vTables.Add(oTable)
                Next i
            End If
        End If
        BatchLogger.LogDebug("ACDocument", "InitializeTables", "Initialize tables", MethodStartEnd.End)
    End Sub

#End Region

#Region "Reject"

    ''' <summary>
    ''' Instance version of the shared Reject, applied to this document's element.
    ''' </summary>
    Public Sub Reject(Optional ByVal sNote As String = "")
        Reject(m_oDocumentElement, sNote)
    End Sub

    ''' <summary>
    ''' Shared so a document element can be rejected without a wrapper. An empty note leaves any
    ''' existing note in place rather than clearing it.
    ''' </summary>
    Public Shared Sub Reject(oDocumentElement As IACDataElement, Optional ByVal sNote As String = "")
        BatchLogger.LogDebug("ACDocument", "Reject", "Reject the given document element directly in Capture")
        oDocumentElement.AttributeValue(ATTRIBVAL_REJECTED) = BoolConverter.ConvertBack(True)
        If sNote.Length > 0 Then
            oDocumentElement.AttributeValue(ATTRIBVAL_NOTE) = sNote
        End If
    End Sub

    ''' <summary>
    ''' Only clears the rejected flag; any note is kept.
    ''' </summary>
    Public Sub Unreject()
        BatchLogger.LogDebug("ACDocument", "Unreject", "Unreject the document directly in Capture")
        m_oDocumentElement.AttributeValue(ATTRIBVAL_REJECTED) = BoolConverter.ConvertBack(False)
    End Sub

    ''' <summary>
    ''' Read from the element on every call, not cached.
    ''' </summary>
    Public ReadOnly Property IsRejected() As Boolean
        Get
            Return BoolConverter.Convert(m_oDocumentElement.AttributeValue(ATTRIBVAL_REJECTED))
        End Get
    End Property

    ''' <summary>
    ''' Stops at the first rejected page; returns False when the page list is empty.
    ''' </summary>
    Public ReadOnly Property HasRejectedPages() As Boolean
        Get

            For Each oPage In m_vPages
                If (oPage.IsRejected) Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

#End Region

#Region "Note"

    ''' <summary>
    ''' RejectNote and Note read and write the same attribute.
    ''' </summary>
    Public Property RejectNote() As String
        Get
            Return m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE)
        End Get
        Set(ByVal Value As String)
            m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE) = Value
        End Set
    End Property

    Public Property Note As String
        Get
            Return m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE)
        End Get
        Set(ByVal Value As String)
            m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE) = Value
        End Set
    End Property

    ''' <summary>
    ''' Joins with a spaced dash. Example: an existing note Blurry plus Missing page becomes Blurry
    ''' - Missing page.
    ''' </summary>
    Public Sub AppendNote(ByVal sNoteText As String)
        BatchLogger.LogDebug("ACDocument", "AppendNote", "Append note")
        If m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE).Length > 0 Then
            m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE) = String.Concat(m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE), " - ", sNoteText)
        Else
            m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE) = sNoteText
        End If
    End Sub

    Public Sub ClearNote()
        BatchLogger.LogDebug("ACDocument", "ClearNote", "Clear note")
        ' Writes only when there is something to clear.
        If m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE).Length > 0 Then
            m_oDocumentElement.AttributeValue(ATTRIBVAL_NOTE) = ""
        End If
    End Sub

#End Region

#Region "Bulk Update Operations"

    ''' <summary>
    ''' This routine initializes the bulk update operation for updating index field data
    ''' </summary>
    Protected Sub InitializeBulkUpdate()
        BatchLogger.LogDebug("ACDocument", "InitializeBulkUpdate", "Initialize bulk update operation")
        ' Must run before QueueFieldForBulkUpdate or CommitBulkUpdate, which use this collection
        ' without checking it for Nothing.
        m_oBulkUpdateFields = New BulkUpdateDataColl()
    End Sub

    ''' <summary>
    ''' This routine adds a field to queue up in the bulk updates operation. 
    ''' </summary>
    ''' <param name="oField">The field object to be included in the bulk update operation</param>
    Protected Sub QueueFieldForBulkUpdate(ByVal oField As IAttributeValueColl)
        BatchLogger.LogDebug("ACDocument", "QueueFieldForBulkUpdate", "Add a field to be included in the bulk update operation")
        ' Nothing is skipped, so callers can pass a field that has no pending change.
        If oField IsNot Nothing Then
            m_oBulkUpdateFields.Add(oField)
        End If
    End Sub

    ''' <summary>
    ''' This routine calls the bulk update command on the current document to synch
    '''  all the queued fields to the Document_IndexFields table and also update the 
    '''  Batch_Documents table.
    ''' </summary>
    Protected Sub CommitBulkUpdate()
        BatchLogger.LogDebug("ACDocument", "CommitBulkUpdate", "Committing the bulk updates to DB", MethodStartEnd.Start)
        ' Skips the write once the document has been removed and its element cleared. It also
        ' skips when nothing was queued.
        Dim dataElem As IACDataElement = m_oDocumentElement
        If dataElem IsNot Nothing Then
            If m_oBulkUpdateFields.Count() > 0 Then
                BatchLogger.LogInformation("ACDocument", "CommitBulkUpdate", "Bulk update", MethodStartEnd.Start)

                ' The queued collection is not cleared after the write; a new batch of updates
                ' starts from InitializeBulkUpdate.
                dataElem.BulkUpdate("IndexFields", m_oBulkUpdateFields)

                BatchLogger.LogInformation("ACDocument", "CommitBulkUpdate", "Bulk update", MethodStartEnd.End)
            End If
        End If
        BatchLogger.LogDebug("ACDocument", "CommitBulkUpdate", "Committing the bulk updates to DB", MethodStartEnd.End)
    End Sub

#End Region

End Class
