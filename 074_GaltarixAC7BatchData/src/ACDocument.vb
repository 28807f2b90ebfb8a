#Region "Imports statements"

Imports Galtarix.Cascade.Image
Imports Galtarix.Shared

#End Region

''' <summary>
''' Abstract view of one document element in the batch data. Pages load eagerly through LoadPages,
''' while fields and tables load lazily on first access and are dropped whenever the element or form
''' type changes.
''' </summary>
Public MustInherit Class ACDocument
  Implements IDisposable

  Private _disposed As Boolean = False

#Region "Public constants"
  ' Document attributes
  ' Note
  Public Const ATTRIBVAL_NOTE As String = "Note"

  ' Rejected
  Public Const ATTRIBVAL_REJECTED As String = "Rejected"

  ' Released
  Public Const ATTRIBVAL_RELEASED As String = "Released"

  ' FormTypeName
  Public Const ATTRIBVAL_FORMTYPENAME As String = "FormTypeName"

  ' OrderNumber
  Public Const ATTRIBVAL_ORDERNUMBER As String = "OrderNumber"

  ' Unique ID
  Public Const ATTRIBVAL_UNIQUEID As String = "UniqueID"

#End Region

#Region "Public properties"

  ' Xml document type and collection names
  Public Const XML_Name As String = "Document"
  Public Const XML_Collection As String = "Documents"

  ' Statistics attributes
  Public Const ATTRIBVAL_Completed As String = "Completed"
  Public Const ATTRIBVAL_ManualKeyStrokes As String = "ManualKeystrokes"
  Public Const ATTRIBVAL_OCRKeyStrokes As String = "OcrKeyStrokes"
  Public Const ATTRIBVAL_ICRKeyStrokes As String = "IcrKeyStrokes"
  Public Const ATTRIBVAL_OMRKeyStrokes As String = "OmrKeyStrokes"
  Public Const ATTRIBVAL_BarKeyStorkes As String = "BarKeyStrokes"

#End Region

#Region "Member fields"

  Private m_oDocumentElement As DBLiteOpt.ACDataElement

  Private m_FormTypeName As String

  Private m_strOrderNumber As String
  Private m_bReleased As Boolean

  Private m_oParentFolder As ACFolder

  ' Collections
  Private m_vPages As List(Of ACPage)

  Private m_vTables As List(Of ACTable)
  Private m_IndexFields As DiagnosticSortedList(Of String, ACIndexField)

#End Region

  Public MustOverride Sub LoadCSS()
  Public MustOverride Sub LoadPages(oACBatch As ACBatch, oACDocument As ACDocument)

#Region " Contructor "

#Region "Bulk Update Support"

  ' Determine if bulk update is supported
  Private Shared sm_bBulkUpdateSupported As Boolean

  ' Initialize/evaluate bulk update support
  Shared Sub New()
    Try
      Dim oBulkUpdateDataColl As New DBLiteOpt10BulkUpdate.BulkUpdateDataCollClass
      sm_bBulkUpdateSupported = True
    Catch ex As System.Runtime.InteropServices.COMException
      ' Class instantiation error - bulk update not supported
      sm_bBulkUpdateSupported = False
    End Try
  End Sub

#End Region 'Bulk Update Support

  ''' <summary>
  ''' LoadPages runs inside this constructor, before any derived constructor body, so an override
  ''' must not rely on state that constructor sets. ParentFolder is still Nothing while it runs.
  ''' </summary>
  Public Sub New(oDocumentElement As DBLiteOpt.ACDataElement, oACBatch As ACBatch, Optional oACFolder As ACFolder = Nothing)
    m_bCompleted = False
    ' The batch must be set before LoadPages, which receives it.
    m_oACBatch = oACBatch

    m_oDocumentElement = oDocumentElement
    RefreshAttibutes()

    LoadPages(oACBatch, Me)

    m_oParentFolder = oACFolder
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    System.GC.SuppressFinalize(Me)
  End Sub

  Private Sub Dispose(disposing As Boolean)
    ' _disposed makes repeated Dispose calls do nothing.
    If Not _disposed Then
      If Not m_oDocumentElement Is Nothing Then
        Runtime.InteropServices.Marshal.ReleaseComObject(m_oDocumentElement)
        m_oDocumentElement = Nothing
      End If
      UninitializePages()
      UninitializeTables()
      UninitializeFields()
      m_oACBatch = Nothing
      m_oParentFolder = Nothing
      _disposed = True
    End If
  End Sub

#End Region 'Constructor

  Private m_bCompleted As Boolean = False

  ' Document statistics
  Private m_nManualKeyStrokes As Integer = 0
  Private m_nOCRKeyStrokes As Integer = 0
  Private m_nICRKeyStrokes As Integer = 0
  Private m_nOMRKeyStrokes As Integer = 0
  Private m_nBarKeyStorkes As Integer = 0

  ' Statistics Increment
  Public Sub IncrementManualKeyStrokes(Optional nCount As Integer = 1)
    m_nManualKeyStrokes += nCount
  End Sub
  Public Sub IncrementOCRKeyStrokes(Optional nCount As Integer = 1)
    m_nOCRKeyStrokes += nCount
  End Sub
  Public Sub IncrementICRKeyStrokes(Optional nCount As Integer = 1)
    m_nICRKeyStrokes += nCount
  End Sub
  Public Sub IncrementOMRKeyStrokes(Optional nCount As Integer = 1)
    m_nOMRKeyStrokes += nCount
  End Sub
  Public Sub IncrementBarKeyStorkes(Optional nCount As Integer = 1)
    m_nBarKeyStorkes += nCount
  End Sub

  Public Sub SetCompleted()
    m_bCompleted = True
  End Sub

  '--- Unique ID
  Private m_strUniqueID As String = "-1"

  '--- Generate a unique id for this document
  Public Sub GenerateUniqueID()
    ' No unique ID is generated when the batch has none available.
    If Not m_oACBatch.UniqueIdAvailable Then
      Exit Sub
    End If
    ' Only "0" triggers generation. Other values, including the "-1" default, are kept. The
    ' default is replaced by the attribute value as soon as RefreshAttibutes runs in the
    ' constructor.
    If Me.UniqueID = "0" Then
      m_strUniqueID = CType(Me.ACBatch.ACDBBatch, ACDB._Batch).GenerateDocumentUniqueID2.ToString()
      CType(DataElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_UNIQUEID) = m_strUniqueID
    End If
  End Sub

  '--- Update statistics information to the XML stream if necessary
  Public Sub UpdateStatistics()

    ' Statistics
    If m_nManualKeyStrokes > 0 Then
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_ManualKeyStrokes) = CStr(m_nManualKeyStrokes)
      m_nManualKeyStrokes = 0
    End If

    If m_nOCRKeyStrokes > 0 Then
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_OCRKeyStrokes) = CStr(m_nOCRKeyStrokes)
      m_nOCRKeyStrokes = 0
    End If

    If m_nICRKeyStrokes > 0 Then
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_ICRKeyStrokes) = CStr(m_nICRKeyStrokes)
      m_nICRKeyStrokes = 0
    End If

    If m_nOMRKeyStrokes > 0 Then
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_OMRKeyStrokes) = CStr(m_nOMRKeyStrokes)
      m_nOMRKeyStrokes = 0
    End If

    If m_nBarKeyStorkes > 0 Then
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_BarKeyStorkes) = CStr(m_nBarKeyStorkes)
      m_nBarKeyStorkes = 0
    End If

    ' Completed is only ever set to "1" here and never cleared.
    If m_bCompleted Then
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_Completed) = "1"
    End If
  End Sub

  Public Sub AddPage(pageImage As CscImage, pageFilename As String, Optional nPos As Integer = -1)

    Dim bIsColor As Boolean
    Dim c_nNumPages As Integer
    Dim oParentElement As DBLiteOpt.ACDataElement

    ' The page element is created under the batch-level Pages element and then moved into this
    ' document's Pages.
    oParentElement = m_oACBatch.BatchElement.FindChildElementByName("Pages")
    Dim oPageElement As DBLiteOpt.ACDataElement = oParentElement.CreateChildElement("Page")

    oPageElement.AttributeValue("ImageFile") = pageFilename
    ' Any 8-bit image with 1 or 3 samples counts as color, so 8-bit grayscale is flagged "1" and
    ' 1-bit images are flagged "0".
    bIsColor = (pageImage.BitsPerSample = 8) And ((pageImage.SamplesPerPixel = 3) Or (pageImage.SamplesPerPixel = 1))

    ' CInt rounds half to even, so 299.5 dpi is stored as "300" and 300.5 dpi also as "300".
    oPageElement.AttributeValue("HorzDpi") = CStr(CInt(pageImage.XResolution))
    oPageElement.AttributeValue("VertDpi") = CStr(CInt(pageImage.YResolution))

    If bIsColor Then
      oPageElement.AttributeValue("ColorImage") = "1"
    Else
      oPageElement.AttributeValue("ColorImage") = "0"
    End If

    ' get the page list to see how many there are...
    Dim collPageElements As DBLiteOpt.ACDataElementCollection = modXML.GetPages(m_oDocumentElement)
    c_nNumPages = collPageElements.Count

    ' determine where to put this page
    If nPos > -1 Then
      ' nPos is 1-based, and 0 is treated as 1. Example: with 3 pages, nPos 2 inserts before the
      ' current second page, while nPos 7 or the default -1 appends.
      If nPos = 0 Then nPos = 1
      If nPos > c_nNumPages Then
        ' insert after last page
        oParentElement = m_oDocumentElement.FindChildElementByName("Pages")
        oPageElement.MoveToBack(oParentElement)
      Else
        ' we need to move this in before an existing element
        Dim oBeforeElement As DBLiteOpt.ACDataElement = collPageElements.Item(nPos)
        oPageElement.MoveElementBefore(oBeforeElement)
      End If
    Else
      ' just add to the back of the doc
      oParentElement = m_oDocumentElement.FindChildElementByName("Pages")
      oPageElement.MoveToBack(oParentElement)
    End If

    '--- Track created pages
    m_oACBatch.IncrementPagesScanned()
    ' Reload pages
    LoadPages(m_oACBatch, Me)
  End Sub

#Region " MovePage "
  ''' ==========================================================================
  '''   Move a page from one document to another.
  ''' </summary>
  ''' <param name="oSrcACDoc">The soruce document.</param>
  ''' <param name="nFromPageIndex">
  ''' The index of the page in the source document that will 
  ''' be moved to this document.
  ''' </param>
  ''' <param name="nToPageIndex">
  ''' The index where the page will be inserted in the 
  ''' destination document.
  ''' </param>
  ''' ==========================================================================
  Public Sub MovePage(oSrcACDoc As ACDocument, nFromPageIndex As Integer, nToPageIndex As Integer)
    ' The page is first placed in this document's list and data, and only then dropped from the
    ' source list, which renumbers the source pages that remain.
    Dim oAcPage As ACPage = oSrcACDoc.Page(nFromPageIndex)
    MovePage(oAcPage, nToPageIndex)
    oSrcACDoc.RemovePageFromList(oAcPage)
  End Sub

  ''' ==========================================================================
  '''   Move a page to a new place in the document.
  ''' </summary>
  ''' <param name="nMovedPageIndex">The index of the page to move.</param>
  ''' <param name="nToPageIndex">
  ''' The index where the page will be moved.
  ''' </param>
  ''' ============================================================================================
  Public Sub MovePage(nMovedPageIndex As Integer, nToPageIndex As Integer)
    Dim oPage As ACPage
    oPage = Page(nMovedPageIndex)
    MovePage(oPage, nToPageIndex)
  End Sub

  ''' ==========================================================================
  '''   Move a page after the specified page.
  ''' </summary>
  ''' <param name="oACPage">
  ''' The page to move.
  ''' </param>
  ''' <param name="oBeforeACPage">
  ''' The page that will preceed the current page.
  ''' </param>
  ''' ==========================================================================
  Public Sub MovePage(oACPage As ACPage, oBeforeACPage As ACPage)
    ' With oACPage out of the list, IndexOf is 0-based, so adding 2 gives the 1-based index of the
    ' page after oBeforeACPage, as MovePage(ACPage, Integer) expects.
    If m_vPages.Contains(oACPage) Then
      m_vPages.Remove(oACPage)
    End If
    Dim nToPageIndex As Integer = m_vPages.IndexOf(oBeforeACPage) + 2
    MovePage(oACPage, nToPageIndex)
  End Sub

  ''' ==========================================================================
  '''   Move a page within a document.
  ''' </summary>
  ''' <param name="oACPage">
  ''' The page to move. The page can be in another document.
  ''' </param>
  ''' <param name="nToIndex">
  ''' The index of the original page. The page will be
  ''' moved before this page.
  ''' </param>
  ''' ==========================================================================
  Public Sub MovePage(oACPage As ACPage, nToIndex As Integer)
    Dim oBeforeACPage As ACPage
    Dim oBeforePageElement As DBLiteOpt.ACDataElement
    Dim nBeforeIndex As Integer

    If Me.m_vPages.Contains(oACPage) Then
      Me.m_vPages.Remove(oACPage)
    End If

    Dim oPagesElement As DBLiteOpt.ACDataElement = m_oDocumentElement.FindChildElementByName("Pages")

    If nToIndex > m_vPages.Count Then
      ' Move to back.
      oACPage.DataElement.MoveToBack(oPagesElement)
      m_vPages.Add(oACPage)
    Else
      oBeforeACPage = m_vPages(nToIndex - 1)
      oBeforePageElement = oBeforeACPage.DataElement
      oACPage.DataElement.MoveElementBefore(oBeforePageElement)
      nBeforeIndex = m_vPages.IndexOf(oBeforeACPage)
      m_vPages.Insert(nBeforeIndex, oACPage)
    End If

    ' Renumber all pages.
    Dim c As Integer
    ' All pages are renumbered 1..n, because a move can shift pages on either side of the insert
    ' point.
    For c = 0 To m_vPages.Count - 1
      m_vPages(c).PageIndex = c + 1
    Next c
  End Sub

  ''' =========================================================================================
  '''   Remove a page from the active page collections and decrement the page count
  ''' </summary>
  ''' <param name="oACPage">The page removed.</param>
  ''' =========================================================================================
  Public Sub RemovePageFromList(ByVal oACPage As ACPage)
    ' Only the in-memory list changes here, and the page element stays where it is in the data.
    m_vPages.Remove(oACPage)
    Dim c As Integer
    Dim oPageToRenumber As ACPage
    For c = 0 To m_vPages.Count - 1
      oPageToRenumber = m_vPages.Item(c)
      oPageToRenumber.PageIndex = m_vPages.IndexOf(oPageToRenumber) + 1
    Next
  End Sub

#End Region ' MovePage

#Region "Parent batch"

  Private m_oACBatch As ACBatch

  ' Returns the parent batch object
  Public ReadOnly Property ACBatch() As ACBatch
    Get
      Return m_oACBatch
    End Get
  End Property

#End Region 'Parent batch

#Region "Public Methods"

  '--- Reload document element
  Public Sub Refresh()
    Dim oDocumentElement As DBLiteOpt.ACDataElement

    ' Attributes are reread first so that OrderNumber is current. It must be numeric, or CInt
    ' throws.
    RefreshAttibutes()
    'Get batch document element by index
    If m_oParentFolder Is Nothing Then
      oDocumentElement = modXML.GetACDataElementByIndex(m_oACBatch.BatchElement, XML_Collection, XML_Name, CInt(OrderNumber))
    Else
      oDocumentElement = modXML.GetACDataElementByIndex(m_oParentFolder.DataElement, XML_Collection, XML_Name, CInt(OrderNumber))

    End If

    Refresh(oDocumentElement)

  End Sub

  '--- Reload document element
  Public Sub Refresh(oDocumentElement As DBLiteOpt.ACDataElement)
    'UnLoad fields
    UninitializeFields()

    'Unload tables
    UninitializeTables()

    UninitializePages()

    'Release Document element
    If Not m_oDocumentElement Is Nothing Then
      ' The old COM element is released before the reference is overwritten.
      Runtime.InteropServices.Marshal.ReleaseComObject(m_oDocumentElement)
    End If

    m_oDocumentElement = oDocumentElement
    RefreshAttibutes()

    LoadPages(m_oACBatch, Me)

  End Sub

#End Region 'Public methods

#Region "Page accessors"

  ''' <summary>
  ''' After this, m_vPages is Nothing, so page accessors throw until LoadPages runs again.
  ''' </summary>
  Private Sub UninitializePages()
    If Me.m_vPages IsNot Nothing Then
      For Each p As ACPage In m_vPages
        p.Dispose()
      Next
      Me.m_vPages.Clear()
      Me.m_vPages = Nothing
    End If
  End Sub

#Region "Delete a page"
  Public Sub DeletePage(ByVal nPageIndex As Integer)
    ' nPageIndex is 1-based.
    Dim oPage As ACPage = CType(m_vPages.Item(nPageIndex - 1), ACPage)
    oPage.Delete()
    m_vPages.Remove(oPage)

    ' Renumber subsequent pages
    Dim nPageOrder As Integer
    ' Only pages after the deleted one are renumbered, because earlier pages keep their index.
    ' Example: deleting page 2 of 4 turns old pages 3 and 4 into 2 and 3.
    For nPageOrder = nPageIndex - 1 To m_vPages.Count - 1
      oPage = m_vPages.Item(nPageOrder)
      oPage.PageIndex = nPageOrder + 1
    Next nPageOrder
  End Sub
#End Region

#Region "Insert Page"
  Public Sub InsertPage(ByVal oPageElement As DBLiteOpt.ACDataElement, ByVal nInsertIndex As Integer)
    Dim oPagesElement As DBLiteOpt.ACDataElement = m_oDocumentElement.FindChildElementByName("Pages")

    ' nInsertIndex is 1-based. A value past the last page appends, and otherwise the element goes
    ' before the page at that index.
    If nInsertIndex > m_vPages.Count Then
      ' Move to back.
      oPageElement.MoveToBack(oPagesElement)
    Else
      Dim oACPage As ACPage = m_vPages(nInsertIndex - 1)
      Dim oBeforePageElement As DBLiteOpt.ACDataElement = oACPage.DataElement
      oPageElement.MoveElementBefore(oBeforePageElement)
    End If

    ' Instead of being adjusted in place, the page list is rebuilt by LoadPages from the reordered
    ' data.
    UninitializePages()
    LoadPages(m_oACBatch, Me)

  End Sub
#End Region

#End Region

#Region "Attibutes"
  Public Sub RefreshAttibutes()

    m_FormTypeName = CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_FORMTYPENAME)

    m_strOrderNumber = CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_ORDERNUMBER)
    ' Released is True only when the attribute is exactly "1".
    m_bReleased = CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_RELEASED).Equals("1")

    m_strUniqueID = CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_UNIQUEID)

  End Sub

#End Region 'Attributes

#Region "Parent folder"

  Public Property ParentFolder() As ACFolder
    Get
      Return m_oParentFolder
    End Get
    Set(value As ACFolder)
      m_oParentFolder = value
    End Set
  End Property

#End Region 'Parent folder

#Region "Pages"

  Protected Function CreatePageArray() As List(Of ACPage)
    m_vPages = New List(Of ACPage)
    Return m_vPages
  End Function

  ' returns count of pages in this doc
  Public ReadOnly Property PageCount() As Integer
    Get
      Return (m_vPages.Count)
    End Get
  End Property

  ' retrieve a specific page from the document
  Default Public ReadOnly Property Page(index As Integer) As ACPage
    Get
      ' Page indexes are 1-based.
      Return TryCast(m_vPages.Item(index - 1), ACPage)
    End Get
  End Property

  Public ReadOnly Property PageElement(index As Integer) As DBLiteOpt.ACDataElement
    Get
      Dim oPage As ACPage = TryCast(m_vPages.Item(index - 1), ACPage)
      Return (oPage.DataElement)
    End Get
  End Property

#End Region 'Pages

#Region "CSS value accessors"

  ' functions to get/set "CSS" values
  Public Function GetCSSValue(CSSName As String, bUseUTF7Encoding As Boolean) As String
    Return modXML.GetCSSValue(m_oDocumentElement, modXML.CSSType.cssDocument, CSSName, bUseUTF7Encoding)
  End Function

  Public Sub SetCSSValue(CSSName As String, Value As String, bUseUTF7Encoding As Boolean)
    modXML.SetCSSValue(m_oDocumentElement, modXML.CSSType.cssDocument, CSSName, Value, bUseUTF7Encoding)
  End Sub

  Public Function CSSValueIsTrue(CSSName As String, bUseUTF7Encoding As Boolean) As Boolean
    Return modXML.CSSValueIsTrue(m_oDocumentElement, modXML.CSSType.cssDocument, CSSName, bUseUTF7Encoding)
  End Function

  Public Function GetCSSCount() As Integer
    Return modXML.GetCSSCount(m_oDocumentElement, modXML.CSSType.cssDocument)
  End Function

  Public Sub GetCSSByIndex(Index As Integer, ByRef CSSName As String, ByRef CSSValue As String, bUseUTF7Encoding As Boolean)
    modXML.GetCSSByIndex(m_oDocumentElement, modXML.CSSType.cssDocument, Index, CSSName, CSSValue, bUseUTF7Encoding)
  End Sub

#End Region 'CSS values

#Region "Tables"

  Public Function GetTableByIndex(Index As Integer) As ACTable
    InitializeTables()
    Return CType(m_vTables.Item(Index - 1), ACTable)
  End Function

  Public Function GetTableByName(sName As String) As ACTable
    InitializeTables()

    Dim oTable As ACTable

    For c As Integer = 0 To m_vTables.Count - 1
      oTable = m_vTables.Item(c)
      ' Bug5012  performance
      If oTable.Name = sName Then Return oTable
    Next

    Return Nothing

  End Function

#End Region 'Tables

#Region "Fields"


  Public Function GetFieldCount() As Integer
    InitializeFields()
    Return m_IndexFields.Count
  End Function

  Public Function GetTableCount() As Integer
    InitializeTables()
    Return m_vTables.Count
  End Function

  Public Function GetFieldByIndex(Index As Integer) As ACIndexField
    InitializeFields()
    ' Index is 1-based.
    Return CType(m_IndexFields.Values(Index - 1), ACIndexField)
  End Function

  Public Function GetFieldByName(sName As String) As ACIndexField
    InitializeFields()
    If m_IndexFields.ContainsKey(sName) Then
      Return m_IndexFields.Item(sName)
    End If
    Return Nothing
  End Function

  ''' =============================================================================================
  '''   Get a collection of all the fields in the Document.
  ''' </summary>
  ''' <returns>
  '''   A Diagnostic Sorted List of fields or Nothing if no fields found.
  ''' </returns>
  ''' =============================================================================================
  Public Function GetFields() As DiagnosticSortedList(Of String, ACIndexField)
    '--- Initialize fields
    InitializeFields()

    '--- Return field collection
    Return (m_IndexFields)
  End Function

  Public Sub UnloadFields()
    UninitializeFields()
  End Sub

  Public Sub UnloadTables()
    UninitializeTables()
  End Sub

#End Region 'Fields

#Region "Data element"

  Public ReadOnly Property DataElement() As DBLiteOpt.ACDataElement
    Get
      Return (m_oDocumentElement)
    End Get
  End Property

#End Region 'Data element

#Region "Form type name"

  Public Property FormTypeName() As String
    Get
      Return m_FormTypeName
    End Get

    Set(Value As String)
      If m_FormTypeName <> Value Then
        ' Changes are counted only between two non-empty names. Example: "" to "Invoice" is not
        ' counted, "Invoice" to "Claim" is counted, and "Claim" to "" is not counted.
        If Len(m_FormTypeName) > 0 And Len(Value) > 0 Then
          ' only increment changed form types if form type changes, not when it is initialized
          m_oACBatch.IncrementChangedFormTypes()
        End If
        CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_FORMTYPENAME) = Value
        m_FormTypeName = Value
        ' Tables and fields are dropped, so the next access reloads them from the element.
        UninitializeTables()
        UninitializeFields()
      End If
    End Set
  End Property

#End Region

#Region "Read Only Properties"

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
#End Region 'Read only properties

#Region "Delete pending removal"

  Private m_bDeleted As Boolean = False

#End Region 'Delete pending removal

#Region "Remove"

  Friend Sub SetDeleted()
    'Mark document as removed from Xml document
    SetRemoved()

    'Increment the removed documents
    m_oACBatch.IncrementDocumentsDeleted()
  End Sub

  Friend Sub SetRemoved()
    'Mark document as removed from Xml document
    m_oDocumentElement = Nothing
    m_bDeleted = True

    'Remove document from parent collection
    If Not m_oParentFolder Is Nothing Then
      m_oParentFolder.RemoveDocumentFromList(Me)
    Else
      m_oACBatch.RemoveDocumentFromList(Me)
    End If
  End Sub

  ''' =============================================================================
  '''   Remove this document but do not delete it. This is a way to remove a 
  '''   document without having it automatically reenter the batch.
  ''' </summary>
  ''' =============================================================================
  Public Sub Remove()
    Me.SetRemoved()
  End Sub

  ''' =============================================================================
  '''   Deleting the document will delete the object and remove the document from
  '''   the batch.
  ''' </summary>
  ''' =============================================================================
  Public Sub Delete()
    'Remove document from XML tree
    CType(Me.DataElement, DBLiteOpt._ACDataElement).Delete()
    SetDeleted()
  End Sub

  Public ReadOnly Property IsDeleted() As Boolean
    Get
      Return (m_bDeleted)
    End Get
  End Property

#End Region 'Remove

  ' ===========================================================================
  '   Document unique ID.
  ' ===========================================================================
  Public ReadOnly Property UniqueID() As String
    Get
      Return m_strUniqueID
    End Get
  End Property

  ' ===========================================================================
  '   The number of table instances created for this document.
  ' ===========================================================================
  Public ReadOnly Property TableCount() As Integer
    Get
      InitializeTables()
      Return (m_vTables.Count)
    End Get
  End Property

  ' ===========================================================================
  ' Moves the page(oPageElement) to the front of the document.
  ' ===========================================================================
  Public Sub MoveToFront(ByVal oPageElement As DBLiteOpt.ACDataElement)
    Dim oPagesElement As DBLiteOpt.ACDataElement

    oPagesElement = m_oDocumentElement.FindChildElementByName("Pages")
    oPageElement.MoveToFront(oPagesElement)

  End Sub

  ' ===========================================================================
  ' Moves the page(oPageElement) to the back of the document.
  ' ===========================================================================
  Public Sub MoveToBack(ByVal oPageElement As DBLiteOpt.ACDataElement)
    Dim oPagesElement As DBLiteOpt.ACDataElement

    oPagesElement = m_oDocumentElement.FindChildElementByName("Pages")
    oPageElement.MoveToBack(oPagesElement)

  End Sub

  Public Sub MergeWith(ByVal oACDocument As ACDocument)
    Dim oACPage As ACPage

    ' InsertPage changes only this document's page list, so the source list and its 1..PageCount
    ' indexes stay valid while its elements are moved out.
    For i As Integer = 1 To oACDocument.PageCount
      oACPage = oACDocument.Page(i)
      Me.InsertPage(oACPage.DataElement, Me.PageCount + 1)
    Next

    ' The source is deleted only after all its page elements have been moved out of it.
    oACDocument.Delete()
  End Sub

#Region "Private methods"

  Private Sub UninitializeFields()
    If m_IndexFields IsNot Nothing Then
      For i As Integer = 0 To m_IndexFields.Count - 1
        m_IndexFields.Values.Item(i).Dispose()
      Next
      m_IndexFields.Clear()
      m_IndexFields = Nothing
    End If
  End Sub

  Private Sub InitializeFields()
    Dim oFieldsElement As DBLiteOpt.ACDataElement
    Dim oField As ACIndexField

    ' Check if fields have been loaded
    If m_IndexFields Is Nothing Then

      m_IndexFields = New DiagnosticSortedList(Of String, ACIndexField)

      ' Retrieve the IndexFields element
      oFieldsElement = m_oDocumentElement.FindChildElementByName("IndexFields")

      ' Loop through each field and load a ACIndexField object
      Dim useMappedFieldList As Boolean
      Dim MappedFieldNames As IList(Of String) = GetMappedFieldList(useMappedFieldList)
      ' Without a mapped list, every IndexField element is loaded. With one, only the mapped names
      ' that exist in the data are loaded, in list order. A Nothing list leaves the collection
      ' empty.
      If Not useMappedFieldList Then

        Dim oIndexFields As DBLiteOpt.ACDataElementCollection = oFieldsElement.FindChildElementsByName("IndexField")
        Dim oIndexField As DBLiteOpt.ACDataElement

        For c As Integer = 1 To oIndexFields.Count
          oIndexField = oIndexFields.Item(c)
          oField = New ACIndexField(oIndexField)
          m_IndexFields.Add(oField.Name, oField)
        Next
      Else
        If MappedFieldNames IsNot Nothing Then
          Dim strFldName As String
          For k As Integer = 0 To MappedFieldNames.Count - 1
            strFldName = MappedFieldNames(k)
            Dim xmlp As DBLiteOpt.ACDataElement = oFieldsElement.FindChildElementByAttribute("IndexField", "Name", strFldName)
            If xmlp IsNot Nothing Then
              oField = New ACIndexField(xmlp)
              m_IndexFields.Add(oField.Name, oField)
            End If
          Next
        End If
      End If

    End If
  End Sub

  Private Sub UninitializeTables()
    If m_vTables IsNot Nothing Then
      ' Bug 6695
      For Each t As ACTable In m_vTables
        t.Dispose()
      Next
      m_vTables.Clear()
      m_vTables = Nothing
    End If
  End Sub

  Private Sub InitializeTables()
    Dim osTable As DBLiteOpt.ACDataElement, oTable As ACTable, oTablesElement As DBLiteOpt.ACDataElement
    Dim oTablesElements As DBLiteOpt.ACDataElementCollection

    If m_vTables Is Nothing Then
      m_vTables = New List(Of ACTable)

      Try
        oTablesElement = m_oDocumentElement.FindChildElementByName("Tables")
      Catch ex As Exception
        Exit Sub
      End Try

      oTablesElements = oTablesElement.FindChildElementsByName("Table")

      If oTablesElements Is Nothing Then
        Exit Sub
      End If

      For c As Integer = 1 To oTablesElements.Count
        osTable = oTablesElements.Item(c)
        oTable = New ACTable(osTable)
        m_vTables.Add(oTable)
      Next
    End If
  End Sub

#End Region 'Private methods

#Region "Rejects"

  Public Sub Reject(Optional sNote As String = "")
    ' set to reject
    Reject(m_oDocumentElement, sNote)
  End Sub

  Public Shared Sub Reject(oDocumentElement As DBLiteOpt.ACDataElement, Optional sNote As String = "")
    ' set to reject
    CType(oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_REJECTED) = "1"
    ' An empty note leaves any existing note unchanged, so Reject() keeps the previous text.
    If sNote.Length > 0 Then
      ' set note
      CType(oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE) = sNote
    End If
  End Sub

  Public Sub Unreject()
    ' clear reject -- should be used with care
    CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_REJECTED) = "0"
  End Sub

  Public ReadOnly Property IsRejected() As Boolean
    Get
      ' Only the exact value "1" counts as rejected.
      Return (CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_REJECTED).Equals("1"))
    End Get
  End Property

  Public ReadOnly Property HasRejectedPages() As Boolean
    Get
      For Each oPage As ACPage In m_vPages
        If oPage.IsRejected Then
          Return (True)
        End If
      Next

      Return (False)
    End Get
  End Property

  Public Property RejectNote() As String
    Get
      'set/get the note value
      Return CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE)
    End Get
    Set(Value As String)
      'set/get the note value
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE) = Value
    End Set
  End Property

  Public Property Note() As String
    Get
      'set/get the note value
      Return CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE)
    End Get
    Set(Value As String)
      'set/get the note value
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE) = Value
    End Set
  End Property

  Public Sub AppendNote(sNoteText As String)
    If CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE).Length > 0 Then
      ' New text is joined with " - ". Example: "Bad scan" plus "Missing page" gives "Bad scan -
      ' Missing page".
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE) = CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE) & " - " & sNoteText
    Else
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE) = sNoteText
    End If
  End Sub

  Public Sub ClearNote()
    ' An empty note is not rewritten.
    If CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE).Length > 0 Then
      CType(m_oDocumentElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_NOTE) = ""
    End If
  End Sub

#End Region 'Rejects

#Region "Bulk Update Support"

  Private m_oBulkUpdateFields As DBLiteOpt10BulkUpdate.BulkUpdateDataColl

  ''' <summary>
  ''' Each call starts a new, empty queue and discards fields queued earlier. It must run before
  ''' QueueFieldForBulkUpdate, whose queue is otherwise Nothing. A False return means queued fields
  ''' will never be written.
  ''' </summary>
  Protected Function InitializeBulkUpdate() As Boolean
    If sm_bBulkUpdateSupported Then
      m_oBulkUpdateFields = New DBLiteOpt10BulkUpdate.BulkUpdateDataCollClass
    End If
    Return sm_bBulkUpdateSupported
  End Function

  ' Add a field to the list for bulk update
  Protected Sub QueueFieldForBulkUpdate(oField As DBLiteOpt10BulkUpdate.AttributeValueColl)
    ' When bulk update is unsupported, queued fields are dropped silently.
    If sm_bBulkUpdateSupported AndAlso oField IsNot Nothing Then
      m_oBulkUpdateFields.Add(oField)
    End If
  End Sub

  Protected Sub CommitBulkUpdate()
    If sm_bBulkUpdateSupported Then
      ' When the element does not support the bulk interface, or the queue is empty, nothing is
      ' written. The queue is not cleared after a commit.
      Dim ACDataElementBulkUpdate As DBLiteOpt10BulkUpdate.ACDataElement = TryCast(m_oDocumentElement, DBLiteOpt10BulkUpdate.ACDataElement)
      If ACDataElementBulkUpdate IsNot Nothing AndAlso m_oBulkUpdateFields.Count() > 0 Then
        ACDataElementBulkUpdate.BulkUpdate("IndexFields", m_oBulkUpdateFields)
      End If
    End If
  End Sub

#End Region 'Bulk Update Support
  ''' <summary>
  ''' Implementations set useMappedFieldList. When it is False, the returned list is ignored.
  ''' </summary>
  Public MustOverride Function GetMappedFieldList(ByRef useMappedFieldList As Boolean) As System.Collections.Generic.IList(Of String)
  Public MustOverride Sub SetInternalIndex(nDocIndex As Integer)
  Public MustOverride ReadOnly Property InternalIndex As Integer
End Class
