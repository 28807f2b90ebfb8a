''' <summary>
''' Wraps one FormType data element. It caches the name and the fixed and sample page counts at
''' construction and keeps the element for GetCSSValue and DataElement. The ATTRIBVAL constants name
''' the element's attributes, but only Name, FixedPageCount and SamplePageCount are read here.
''' Dispose releases the element once and sets it to Nothing; the cached properties still work
''' afterwards, but GetCSSValue cannot reach the element.
''' </summary>
Public Class ACFormType
  Implements IDisposable

  Private _disposed As Boolean = False

  Private ReadOnly _name As String
  Private ReadOnly _fixPageCount As Integer
  Private ReadOnly _samplePageCount As Integer
  Private _formTypeElement As DBLiteOpt.ACDataElement

  Public Const XML_NAME As String = "FormType"
  Public Const XML_COLLECTION As String = "FormTypes"

  Public Const ATTRIBVAL_NAME As [String] = "Name"
  Public Const ATTRIBVAL_SAMPLE_IMAGE_DIRECTORY_NUMBER As [String] = "SampleImageDirectoryNumber"
  Public Const ATTRIBVAL_BAR_CODE_RECOGNITION_PROFILE_NAME As [String] = "BarCodeRecognitionProfileName"
  Public Const ATTRIBVAL_SCRIPT_NAME As [String] = "ScriptName"
  Public Const ATTRIBVAL_FORMS_PROCESSING_IMAGE_CLEANUP_PROFILE_NAME As [String] = "FormsProcessingImageCleanupProfileName"
  Public Const ATTRIBVAL_SAMPLE_PAGE_COUNT As [String] = "SamplePageCount"
  Public Const ATTRIBVAL_SAMPLE_PAGE_PUBLISH_DIRECTORY_NUMBER As [String] = "SamplePagePublishDirectoryNumber"
  Public Const ATTRIBVAL_REGISTRATION_CONFIDENCE As [String] = "RegistrationConfidence"
  Public Const ATTRIBVAL_INDEX_ZONE_CONFIDENCE As [String] = "IndexZoneConfidence"
  Public Const ATTRIBVAL_SAMPLE_PAGE_HDPI As [String] = "SamplePageHDPI"
  Public Const ATTRIBVAL_SAMPLE_PAGE_VDPI As [String] = "SamplePageVDPI"
  Public Const ATTRIBVAL_FIXED_PAGE_COUNT As [String] = "FixedPageCount"
  Public Const ATTRIBVAL_IMG_PROC_ENABLE As [String] = "ImgProcEnable"
  Public Const ATTRIBVAL_NEW_SAMPLE_PAGES As [String] = "NewSamplePages"
  Public Const ATTRIBVAL_REGISTER_ALL_PAGES As [String] = "RegisterAllPages"
  Public Const ATTRIBVAL_COLOR_SAMPLE_IMAGE As [String] = "ColorSampleImage"

  Public Sub New(oFormTypeElement As DBLiteOpt.ACDataElement)
    _name = oFormTypeElement.Item(ATTRIBVAL_NAME)
    ' CInt converts the attribute text, so "3" becomes 3. Text that is not numeric throws, and the
    ' exception leaves the constructor, so ACDocClass.InitializeFormTypes stops at that form type.
    _fixPageCount = CInt(oFormTypeElement.Item(ATTRIBVAL_FIXED_PAGE_COUNT))
    _samplePageCount = CInt(oFormTypeElement.Item(ATTRIBVAL_SAMPLE_PAGE_COUNT))
    _formTypeElement = oFormTypeElement
    Galtarix.Mailroom.Logger.BatchLogger.LogDebug("ACFormType", "CTOR", String.Format("Name: {0};FixPageCount: {1};SamplePageCount: {2}", _name, _fixPageCount, _samplePageCount))
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  Private Sub Dispose(disposing As Boolean)
    If Not _disposed Then
      ' Guarded by _disposed, so a second Dispose call does not release the element again.
      If _formTypeElement IsNot Nothing Then
        System.Runtime.InteropServices.Marshal.ReleaseComObject(_formTypeElement)
        _formTypeElement = Nothing
      End If

      _disposed = True
    End If
  End Sub

  Public ReadOnly Property SamplePageCount() As Integer
    Get
      Return _samplePageCount
    End Get
  End Property

  Public ReadOnly Property Name() As String
    Get
      Return _name
    End Get
  End Property

  Public ReadOnly Property FixPageCount() As Integer
    Get
      Return _fixPageCount
    End Get
  End Property

  Public Function GetCSSValue(cssName As String) As String
    ' Looks the value up on the element under the form-type category. It needs the element, so it
    ' must be called before Dispose.
    Return modXML.GetCSSValue(_formTypeElement, modXML.CSSType.cssFormType, cssName)
  End Function

  Public ReadOnly Property DataElement() As DBLiteOpt.ACDataElement
    Get
      Return _formTypeElement
    End Get
  End Property
End Class
