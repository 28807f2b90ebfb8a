''' <summary>
''' Wraps one batch-class data element and exposes its settings. The constructor copies the
''' description, the error-module ID and the two flag attributes into read-only fields. It then
''' builds a name-keyed list of ACBatchFieldDefinition objects from the element's field-definition
''' children, so these values stay readable after Dispose. CustomPublishedDataFolder8 and
''' GetCSSValue read the element each time they are called, so they must be used before Dispose
''' releases it through ReleaseComObject and sets it to Nothing. The _disposed flag means repeated
''' Dispose calls release the element only once.
''' </summary>
Public Class ACBatchClass
  Implements IDisposable

  Private ReadOnly _advanceBatchesInErrorModuleID As String
  Private ReadOnly _description As String
  Private ReadOnly _supportsNonImageFiles As Boolean
  Private ReadOnly _pdfAsImage As Boolean
  Private _batchClassElement As DBLiteOpt.ACDataElement
  Private _batchFieldDefinitions As Galtarix.Shared.DiagnosticSortedList(Of String, ACBatchFieldDefinition)

  Public Const ATTRIBVAL_ADVANCE_BATCHES_IN_ERROR_MODULE_ID As String = "AdvanceBatchesInErrorModuleID"

  Public Const ATTRIBVAL_CUSTOM_PUBLISHED_DATA_FOLDER As String = "CustomPublishedDataFolder"

  Public Const ATTRIBVAL_DESCRIPTION As String = "Description"
  Public Const ATTRIBVAL_SUPPORTS_NON_IMAGE_FILES As String = "SupportsNonImageFiles"
  Public Const ATTRIBVAL_PDF_AS_IMAGE As String = "PdfAsImage"

  Private _disposed As Boolean = False


  Public Sub New(oBatchClassElement As DBLiteOpt.ACDataElement)
    MyBase.New()
    _batchClassElement = oBatchClassElement

    _description = _batchClassElement.Item(ATTRIBVAL_DESCRIPTION)
    _advanceBatchesInErrorModuleID = _batchClassElement.Item(ATTRIBVAL_ADVANCE_BATCHES_IN_ERROR_MODULE_ID)
    ' Only the exact text "1" turns the flag on; "0", "true" or any other value reads as False.
    ' PdfAsImage on the next line follows the same rule.
    _supportsNonImageFiles = (_batchClassElement.Item(ATTRIBVAL_SUPPORTS_NON_IMAGE_FILES) = "1")
    _pdfAsImage = (_batchClassElement.Item(ATTRIBVAL_PDF_AS_IMAGE) = "1")

    ' Must run after _batchClassElement is assigned above, because it reads that element's
    ' children.
    InitializeBatchFieldDefs()

    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACBatchClass", "CTOR",
      String.Format("BatchClassElement: {0};Description: {1};AdvancedBatchesInErrorModuleID: {2};SupportsNonImageFiles: {3};PDFAsImage: {4}",
        _batchClassElement, _description, _advanceBatchesInErrorModuleID, _supportsNonImageFiles, _pdfAsImage))
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  Private Sub Dispose(disposing As Boolean)
    If Not _disposed Then
      If _batchClassElement IsNot Nothing Then
        System.Runtime.InteropServices.Marshal.ReleaseComObject(_batchClassElement)
        _batchClassElement = Nothing
      End If

      _disposed = True
    End If
  End Sub

  Public ReadOnly Property Description() As String
    Get
      Return _description
    End Get
  End Property

  Public ReadOnly Property CustomPublishedDataFolder8() As String
    Get
      ' Read from the element on every call rather than cached, so it needs the element that
      ' Dispose releases.
      Return _batchClassElement.Item(ATTRIBVAL_CUSTOM_PUBLISHED_DATA_FOLDER)
    End Get
  End Property

  Public ReadOnly Property AdvanceBatchesInErrorModuleID() As String
    Get
      Return _advanceBatchesInErrorModuleID
    End Get
  End Property

  Public ReadOnly Property SupportsNonImageFiles() As Boolean
    Get
      Return _supportsNonImageFiles
    End Get
  End Property

  Public ReadOnly Property PdfAsImage() As Boolean
    Get
      Return _pdfAsImage
    End Get
  End Property

  Public ReadOnly Property AdvanceBatchesInError() As Boolean
    Get
      ' True unless the stored module ID is exactly "0"; for example an ID of "5" gives True and
      ' "0" gives False.
      Return Not (_advanceBatchesInErrorModuleID = "0")
    End Get
  End Property

  Public Function GetCSSValue(sCSSName As String) As String
    Return modXML.GetCSSValue(_batchClassElement, modXML.CSSType.cssBatchClass, sCSSName)
  End Function

  Private Sub InitializeBatchFieldDefs()

    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACBatchClass", "InitializeBatchFieldDefs", "Initializing Batch definitions.")
    _batchFieldDefinitions = New Galtarix.Shared.DiagnosticSortedList(Of String, ACBatchFieldDefinition)

    ' Finds the collection element by the name ACBatchFieldDefinition declares, then its
    ' individual definition children. The loop below runs from 1 to Count, treating the collection
    ' as one-based.
    Dim _batchFieldDefsElement As DBLiteOpt.ACDataElement = _batchClassElement.FindChildElementByName(ACBatchFieldDefinition.XML_COLLECTION)
    Dim _batchFieldDefCollection As DBLiteOpt.ACDataElementCollection = _batchFieldDefsElement.FindChildElementsByName(ACBatchFieldDefinition.XML_NAME)

    Dim iCounter As Integer
    Dim oBatchFieldDefinitionElement As DBLiteOpt.ACDataElement
    For iCounter = 1 To _batchFieldDefCollection.Count
      oBatchFieldDefinitionElement = _batchFieldDefCollection(iCounter)
      Dim oBatchFieldDefinition As New ACBatchFieldDefinition(oBatchFieldDefinitionElement)
      ' Keys each definition by its own Name, so callers of GetBatchFields can look fields up by
      ' name.
      _batchFieldDefinitions.Add(oBatchFieldDefinition.Name, oBatchFieldDefinition)
    Next
  End Sub

  Public Function GetBatchFields() As Galtarix.Shared.DiagnosticSortedList(Of String, ACBatchFieldDefinition)
    ' Returns the list built in the constructor, not a copy, so a change made by one caller is
    ' seen by every later caller.
    Return _batchFieldDefinitions
  End Function
End Class
