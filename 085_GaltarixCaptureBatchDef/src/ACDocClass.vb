''' <summary>
''' Wraps one document-class data element. The constructor reads its name and immediately builds a
''' name-keyed list of ACIndexFieldDefinition objects, while form types load lazily. The FormTypes
''' property caches the raw FormType element collection on first use, and InitializeFormTypes wraps
''' those elements in ACFormType objects the first time GetACFormTypes or GetACFormTypeByName runs.
''' GetFormTypeByName searches the raw elements and GetACFormTypeByName searches the wrappers; both
''' return the first name match or Nothing. Dispose releases the cached collection and the class
''' element, after which GetCSSValue and the lazy paths can no longer reach the element.
''' </summary>
Public Class ACDocClass
  Implements IDisposable

  Private ReadOnly _name As String
  Private _formTypes As List(Of ACFormType)
  Private _formTypeElementCollection As DBLiteOpt.ACDataElementCollection
  Private _docClassElement As DBLiteOpt.ACDataElement
  Private _indexFieldDefinitions As Galtarix.Shared.DiagnosticSortedList(Of String, ACIndexFieldDefinition)
  Private ReadOnly _adminSetup As ACSetup

  Public Const XML_NAME As String = "DocumentClass"
  Public Const XML_COLLECTION As String = "DocumentClasses"

  Public Const ATTRIBVAL_NAME As String = "Name"
  Public Const ATTRIBVAL_OCR_FULL_TEXT_RECOGNITION_PROFILE_NAME As String = "OcrFullTextRecognitionProfileName"
  Public Const ATTRIBVAL_GALTARIX_PDF_RECOGNITION_PROFILE_NAME As String = "GaltarixPDFRecognitionProfileName"
  Public Const ATTRIBVAL_PDF_DICTIONARY As String = "PDFDictionary"
  Public Const ATTRIBVAL_ENABLE_OCR_FULL_TEXT As String = "EnableOcrFullText"
  Public Const ATTRIBVAL_SKIP_FIRST_PAGE As String = "SkipFirstPage"
  Public Const ATTRIBVAL_GALTARIX_PDF_SELECTED As String = "GaltarixPDFSelected"
  Public Const ATTRIBVAL_PDF_SKIP_FIRST_PAGE As String = "PDFSkipFirstPage"
  Public Const ATTRIBVAL_PDF_PROPERTY_ENABLED As String = "PDFPropertyEnabled"

  Private _disposed As Boolean = False

  Public Sub New(oSetupDocumentElement As DBLiteOpt.ACDataElement, oACSetup As ACSetup)
    _adminSetup = oACSetup
    _name = oSetupDocumentElement.Item(ATTRIBVAL_NAME)
    ' Assigned before InitializeFields runs, because that method reads the element's children.
    _docClassElement = oSetupDocumentElement
    InitializeFields()
    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACDocClass", "CTOR", String.Format("Name: {0}", _name))
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  Private Sub Dispose(disposing As Boolean)
    If Not _disposed Then
      If _formTypeElementCollection IsNot Nothing Then
        System.Runtime.InteropServices.Marshal.ReleaseComObject(_formTypeElementCollection)
        _formTypeElementCollection = Nothing
      End If

      If _docClassElement IsNot Nothing Then
        System.Runtime.InteropServices.Marshal.ReleaseComObject(_docClassElement)
        _docClassElement = Nothing
      End If

      _disposed = True
    End If
  End Sub

  Public Function GetCSSValue(sCSSName As String) As String
    Return modXML.GetCSSValue(_docClassElement, modXML.CSSType.cssDocumentClass, sCSSName)
  End Function

  Public ReadOnly Property Name() As String
    Get
      Return _name
    End Get
  End Property

  Public Function GetACFormTypeByName(sFormTypeName As String) As ACFormType
    If _formTypes Is Nothing Then InitializeFormTypes()
    ' Scans in list order, which follows the element collection, and returns the first wrapper
    ' whose name matches, or Nothing when none does.
    For i As Integer = 0 To _formTypes.Count - 1
      Dim oACFormType As ACFormType = _formTypes(i)
      If oACFormType.Name = sFormTypeName Then
        Return oACFormType
      End If
    Next
    Return Nothing
  End Function

  Private Sub InitializeFields()
    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACDocClass", "InitializeFields", "Initializing Fields")
    _indexFieldDefinitions = New Galtarix.Shared.DiagnosticSortedList(Of String, ACIndexFieldDefinition)
    Dim _fieldDefElements As DBLiteOpt.ACDataElement = _docClassElement.FindChildElementByName("IndexFieldDefinitions")
    ' Both lookups use fixed child names. The loop below runs from 1 to Count, treating the
    ' collection as one-based.
    Dim _fieldDefElementCollection As DBLiteOpt.ACDataElementCollection = _fieldDefElements.FindChildElementsByName("IndexFieldDefinition")

    Dim iCounter As Integer
    Dim fieldElement As DBLiteOpt.ACDataElement
    For iCounter = 1 To _fieldDefElementCollection.Count
      fieldElement = _fieldDefElementCollection(iCounter)
      Dim oFieldDefinition As New ACIndexFieldDefinition(fieldElement)
      ' Keys each definition by its Name, so callers of IndexFields can look fields up by name.
      _indexFieldDefinitions.Add(oFieldDefinition.Name, oFieldDefinition)
    Next
  End Sub

  Private Sub InitializeFormTypes()
    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACDocClass", "InitializeFormTypes", "Initializing Form Types")
    _formTypes = New List(Of ACFormType)

    Dim oFTElement As DBLiteOpt.ACDataElement
    Dim oACFormType As ACFormType
    ' Goes through the FormTypes property, which fills _formTypeElementCollection if it is still
    ' empty, so the wrappers and the raw collection share the same elements.
    For iCount As Integer = 1 To Me.FormTypes.Count
      oFTElement = FormTypes(iCount)
      oACFormType = New ACFormType(oFTElement)
      _formTypes.Add(oACFormType)
    Next
  End Sub

  Public ReadOnly Property IndexFields() As Galtarix.Shared.DiagnosticSortedList(Of String, ACIndexFieldDefinition)
    Get
      Return _indexFieldDefinitions
    End Get
  End Property

  Public ReadOnly Property FormTypes() As DBLiteOpt.ACDataElementCollection
    Get
      ' Caches the collection, so repeated calls reuse one lookup instead of searching the
      ' children again. This includes each pass of the loop in GetFormTypeByName.
      If _formTypeElementCollection Is Nothing Then
        Dim FTElement As DBLiteOpt.ACDataElement = _docClassElement.FindChildElementByName("FormTypes")
        _formTypeElementCollection = FTElement.FindChildElementsByName("FormType")
      End If

      Return _formTypeElementCollection
    End Get
  End Property

  Public Function GetACFormTypes() As List(Of ACFormType)
    If _formTypes Is Nothing Then InitializeFormTypes()
    ' Returns the internal list itself, so a caller that adds or removes entries changes what
    ' GetACFormTypeByName finds.
    Return _formTypes
  End Function

  Public Function GetFormTypeByName(formTypeName As String) As DBLiteOpt.ACDataElement
    Dim resultVal As DBLiteOpt.ACDataElement = Nothing
    For index As Integer = 1 To FormTypes.Count
      resultVal = FormTypes(index)
      ' Reads the Name attribute straight from each element, so it works without building the
      ' ACFormType wrappers.
      If resultVal.Item(ATTRIBVAL_NAME) = formTypeName Then
        Return resultVal
      End If
    Next
    Return Nothing
  End Function

  Public ReadOnly Property DataElement() As DBLiteOpt.ACDataElement
    Get
      Return _docClassElement
    End Get
  End Property
End Class
