Imports Galtarix.Capture.Common
Imports Galtarix.Capture.Backend
Imports Galtarix.Mailroom.Logger
''' <summary>
''' Base wrapper for one page element. It caches the file name, resolution, GUID and barcodes at
''' construction, and subclasses supply LoadCSS.
''' </summary>
Public MustInherit Class ACPage

#Region " Constants "

    ''' Encoding value for utf7
    Public Const CSS_BATCH_ENCODING As String = "TM.Encoding"

    ''' Prefix for all page cascading style properties
    Public Const CSS_AC_CSS_PAGE_PREFIX As String = "AC_CSS_PAGE"

    ''' Prefix for all barcode information  cascading style properties
    Public Const CSS_GALTARIX_CAPTURE_BARCODES As String = "Galtarix.Capture.Barcodes"

    ''' Barcode  count for all the available barcodes   
    Public Const CSS_GALTARIX_CAPTURE_BARCODES_COUNT As String = "Galtarix.Capture.Barcodes.Count"

    ''' Barcode coordinates
    Public Const CSS_BARCODE_COORDINATES As String = ".Coordinates"

    ''' Barcode Height
    Public Const CSS_BARCODE_HEIGHT As String = ".Height"

    ''' Barcode Width
    Public Const CSS_BARCODE_WIDTH As String = ".Width"

    ''' Barcode type
    Public Const CSS_BARCODE_TYPE As String = ".Type"

    ''' Barcode Text
    Public Const CSS_BARCODE_TEXT As String = ".Value"

#End Region

    ''' <summary>
    ''' Order matters here. The batch must be set before SupportsReporting is read, and the page
    ''' element before GetCSSCount and the barcode reads use it.
    ''' </summary>
    Public Sub New(ByVal oPage As Capture.SDK.Data.IACDataElement, ByVal PageIndex As Integer, ByVal oACBatch As ACBatch)
        BatchLogger.LogDebug("ACPage", "CTOR", "Initialize KC Page", MethodStartEnd.Start)

        m_oACBatch = oACBatch

        m_oPageElement = oPage

        m_PageIndex = PageIndex

        m_OriginalFilename = oPage.AttributeValue(ATTRIBVAL_IMAGEFILE)

        Dim oFileinfo As New IO.FileInfo(m_OriginalFilename)
        ' FileInfo turns a relative name into a full path against the process's current directory.
        ' A Nothing or empty ImageFile attribute throws here.
        m_OriginalFilename = oFileinfo.FullName

        m_bIsEDocument = ACPage.GetIsEDocument(oPage)

        ' E-document pages skip the DPI read, so XResolution and YResolution stay 0 for them and
        ' for their barcodes.
        If Not m_bIsEDocument Then


            ' CInt throws if the DPI attribute is empty or not numeric.
            m_XResolution = CInt(oPage.AttributeValue(ATTRIBVAL_HORZDPI))
            m_YResolution = CInt(oPage.AttributeValue(ATTRIBVAL_VERTDPI))

        End If

        ' Without reporting support, PageGUID stays an empty string.
        If m_oACBatch.SupportsReporting Then
            m_PageGUID = GuidConverter.FormatWithoutBrackets(oPage.AttributeValue(ATTRIBVAL_PageGUID))
        End If

        ' When the page has no CSS entries, m_barcodes remains the empty list from its
        ' declaration.
        If Me.GetCSSCount > 0 Then

            Dim barcodeReader = New EBCBarcodeReader()
            m_barcodes = CreateBarcodes(barcodeReader)

        End If

        BatchLogger.LogDebug("ACPage", "CTOR", [String].Format("Initialize KC Page; Original FileName: {0};IsEDocument: {1};XResolution: {2};YResolution: {3};PageGuid: {4};PageIndex: {5}", m_OriginalFilename, m_bIsEDocument, m_XResolution, m_YResolution, m_PageGUID, m_PageIndex), MethodStartEnd.End)

    End Sub

    ''' <summary>
    ''' Creates a barcode object based on the information stored in the CSS
    ''' </summary>
    ''' <param name="barcodeReader"></param>
    ''' <param name="barcodeIndex"></param>
    ''' <returns>Barcode from CSS</returns>
    Private Function CreateBarcodeFromCss(barcodeReader As EBCBarcodeReader, barcodeIndex As Integer) As ACBarcode
        Dim coords As String() = ReadBarcodeValue(barcodeIndex, CSS_BARCODE_COORDINATES).Split(",")
        Dim type As String = ReadBarcodeValue(barcodeIndex, CSS_BARCODE_TYPE)
        Dim height As String = ReadBarcodeValue(barcodeIndex, CSS_BARCODE_HEIGHT)
        Dim width As String = ReadBarcodeValue(barcodeIndex, CSS_BARCODE_WIDTH)
        Dim value As String = ReadBarcodeValue(barcodeIndex, CSS_BARCODE_TEXT)
        Return barcodeReader.CreateACBarcode(m_PageIndex, barcodeIndex, coords, type, height, width, value, XResolution, YResolution)
    End Function

    ''' <summary>
    ''' Reads barcode properties from CSS
    ''' </summary>
    ''' <param name="nBarcodeIndex"></param>
    ''' <param name="barcodeProperty"></param>
    ''' <returns>String representing barcode property</returns>
    Private Function ReadBarcodeValue(ByVal nBarcodeIndex As Integer, ByVal barcodeProperty As String) As String
        ' For index 2 and ".Coordinates" the name is "Galtarix.Capture.Barcodes.2.Coordinates".
        ' Values are read without UTF-7 decoding.
        Dim barcodeCssName As String = CSS_GALTARIX_CAPTURE_BARCODES + "." + nBarcodeIndex.ToString() + barcodeProperty
        Return GetCssValue(barcodeCssName, False)
    End Function

    ''' <summary>
    ''' Creates a list of barcodes for a page. This method reads the CSS information
    ''' </summary>
    ''' <param name="barcodeReader">
    ''' This is an WINLDR.dll reader
    ''' </param>
    ''' <returns>
    ''' A list with recognized barcodes
    ''' </returns>
    Private Function CreateBarcodes(barcodeReader As EBCBarcodeReader) As List(Of ACBarcode)
        Dim result As New List(Of ACBarcode)

        Dim count As Integer
        ' A missing or non-numeric count is treated as 0, so no barcodes are created.
        If _
            Not Integer.TryParse(GetCssValue(CSS_GALTARIX_CAPTURE_BARCODES_COUNT, False), count) Then count = 0

        If count > 0 Then
            ' Barcode numbers in the CSS names are 1-based, running from 1 to count.
            For i As Integer = 1 To count
                Dim barcode As ACBarcode = CreateBarcodeFromCss(barcodeReader, i)

                result.Add(barcode)
            Next
        End If

        Return result
    End Function

    Public Shared Function GetBitonalFilename(ByVal [Filename] As String) As String
        BatchLogger.LogDebug("ACPage", "GetBitonalFilename", [String].Format("Get bitional filename for image: {0}", Filename))
        ' Inserts "t" before the last four characters, so "C:\scan\0001.tif" becomes
        ' "C:\scan\0001t.tif". Names shorter than four characters make Left throw
        ' ArgumentException.
        Return Left([Filename], Len([Filename]) - 4) + "t" + Right([Filename], 4)
    End Function


    ''' <summary>
    ''' Returns the number of available (custom storage strings) CSS for the element.
    ''' </summary>
    Public Function GetCSSCount() As Integer
        BatchLogger.LogDebug("ACPage", "GetCSSCount", "Returns the number of available CSS for the element")
        ' Counts only page-type custom storage strings of this element.
        Return CustomStorageStringAccessor.GetCount(m_oPageElement, CustomStorageStringType.Page)
    End Function

    ''' <summary>
    ''' Returns the indexed CSS for the element. The index (nIndex) must start at 1.
    ''' </summary>
    ''' <remarks>If bUtf7Encoding is true the cssValue string must be converted to unicode before use.</remarks>
    Public Sub GetCssByIndex(index As Integer, ByRef cssName As String, ByRef cssValue As String, useUtf7Encoding As [Boolean])
        BatchLogger.LogDebug("ACPage", "GetCSSByIndex", "Returns the indexed CSS for the page element")
        CustomStorageStringAccessor.GetElementByIndex(m_oPageElement, CustomStorageStringType.Page, index, cssName, cssValue, useUtf7Encoding)
    End Sub

    ''' <summary>
    ''' Returns the CSS value for an element and a specific key
    ''' </summary>
    ''' <remarks>If bUtf7Encoding is true the cssValue string must be converted to unicode before use.</remarks>
    Public Function GetCssValue(cssName As String, useUtf7Encoding As [Boolean]) As String
        BatchLogger.LogDebug("ACPage", "GetCSSValue", "Returns the CSS value for the page element")
        Return CustomStorageStringAccessor.GetValue(m_oPageElement, CustomStorageStringType.Page, cssName, useUtf7Encoding)
    End Function

    ''' <summary>
    ''' Sets the CSS value for an element and a specific key
    ''' </summary>
    ''' <remarks>
    ''' If useUtf7Encoding is true the param value must be UTF7 encoded. This 
    ''' encoding will also be done if value contains non ASCII chars and useUtf7Encoding is false.
    ''' </remarks>
    Public Sub SetCssValue(cssName As String, value As String, useUtf7Encoding As [Boolean])
        BatchLogger.LogDebug("ACPage", "SetCSSValue", [String].Format("Sets the CSS value for the page element with value: {0}", value))
        CustomStorageStringAccessor.SetValue(m_oPageElement, CustomStorageStringType.Page, cssName, value, useUtf7Encoding)
    End Sub

    ''' <summary>
    ''' Returns the BatchData DataElement of the current page. Don't use this function.
    ''' To access the DataElement use the IACDataElement property of the page, field, table, ...
    ''' </summary>
    Public ReadOnly Property DataElement() As Capture.SDK.Data.IACDataElement
        Get
            Return m_oPageElement
        End Get
    End Property

    ''' <summary>
    ''' Sets/Retrieves the value that indicates if <b>one</b> image file for the current
    ''' page exists or not. If bExist is true a greyscale image file with the same filename
    ''' as the original one but with the extension ".plc" exists.
    ''' </summary>
    Public Property IsColorImage() As Boolean
        Get
            Return BoolConverter.Convert(m_oPageElement.AttributeValue(ATTRIBVAL_COLORIMAGE))
        End Get
        Set([value] As Boolean)
            m_oPageElement.AttributeValue(ATTRIBVAL_COLORIMAGE) = BoolConverter.ConvertBack([value])
            BatchLogger.LogDebug("ACPage", "IsColorImage", [String].Format("Setting ColorImage to: {0}", value))
        End Set
    End Property

    ''' <summary>
    ''' Sets/Retrieves the value that indicates if <b>one</b> image file for the current
    ''' page exists or not. If bExist is true a  thresholded greyscale image file with the same filename
    ''' as the original one but with the extension ".plt" exists.
    ''' </summary>
    Public Property IsColorThresholded() As Boolean
        Get
            Return BoolConverter.Convert(m_oPageElement.AttributeValue(ATTRIBVAL_COLORTHESHOLDED))
        End Get
        Set([value] As Boolean)
            m_oPageElement.AttributeValue(ATTRIBVAL_COLORTHESHOLDED) = BoolConverter.ConvertBack([value])
            BatchLogger.LogDebug("ACPage", "IsColorThresholded", [String].Format("Setting ColorThresholded to: {0}", value))
        End Set
    End Property

    ''' <summary>
    ''' Sets/Retrieves the value that indicates if <b>one</b> image file for the current
    ''' page exists or not. If bExist is true a  processed greyscale image file with the same filename
    ''' as the original one but with the extension ".plp" exists.
    ''' </summary>
    Public Property IsColorProcessed() As Boolean
        Get
            Return BoolConverter.Convert(m_oPageElement.AttributeValue(ATTRIBVAL_COLORPROCESSED))
        End Get

        Set(value As Boolean)
            m_oPageElement.AttributeValue(ATTRIBVAL_COLORPROCESSED) = BoolConverter.ConvertBack(value)
            BatchLogger.LogDebug("ACPage", "IsColorProcessed", [String].Format("Setting ColorProcessed to: {0}", value))
        End Set
    End Property

    ''' <summary>
    ''' Retrieves the fully qualified image filename of the original image file
    ''' </summary>
    ''' <see cref="ACPage.OriginalImageFilename">OriginalImageFilename</see>
    ''' <remarks>Use this function if color image support has to be implemented. If you don't need this
    ''' functionality, just use OriginalImageFilename</remarks>
    Public ReadOnly Property ImageFilename() As String
        Get
            ' Returns the same value as OriginalImageFilename.
            Return OriginalImageFilename
        End Get
    End Property

    ''' <summary> 
    ''' Returns the fully qualified original image filename.
    ''' </summary>
    ''' <remarks>
    ''' <p>The functionality of ImageFilename and OriginalImageFilename is identical.
    '''    ImageFilename is the name originally returned by the ACPage object in previous releases
    '''    of the object model. It was changed to OriginalImageFilename, because of confusion 
    '''    with the functionality of IsColorImage. The original ImageFilename function is still 
    '''    supported for compatibility reasons.
    ''' </p> 
    '''  <p>The method returns the original Image File, EVEN when the file has been processed by
    ''' e.g. despeckle or other processing cancels, the values from the original image are returned.
    ''' If a processing file is required use the ACPage.ImageFilename property </p>
    ''' </remarks>
    ''' <seealso cref="ACPage.ImageFilename"/>
    Public ReadOnly Property OriginalImageFilename() As String
        Get
            Return m_OriginalFilename
        End Get

    End Property


    ''' <summary>
    ''' Changing the index does not update barcodes already created, because they received the index
    ''' by value at construction.
    ''' </summary>
    Public Property PageIndex() As Integer
        Get
            Return m_PageIndex
        End Get
        Set(value As Integer)
            m_PageIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the X resolution of the original image file
    ''' </summary>
    Public ReadOnly Property XResolution() As Integer
        Get
            Return m_XResolution
        End Get
    End Property

    ''' <summary>
    ''' Returns the Y resolution of the original image file
    ''' </summary>
    Public ReadOnly Property YResolution() As Integer
        Get
            Return m_YResolution
        End Get
    End Property

    ''' <summary>
    ''' Without brackets, and empty unless the batch supports reporting.
    ''' </summary>
    Public ReadOnly Property PageGUID() As String
        Get
            Return m_PageGUID
        End Get
    End Property

    ''' <summary>
    ''' Deletes the XML Data Element of the Page. This Function can only called by ACBatch.DelPage 
    ''' or ACField.DeleteUpdateElement
    ''' </summary>
    ''' <remarks>The member var is erased -> Any use of this object will cause a
    ''' System.NullReferenceException Exception</remarks>
    Friend Sub Delete()
        BatchLogger.LogDebug("ACPage", "Delete", "Deleting Page element", MethodStartEnd.Start)
        ' The element is deleted before the reference is cleared. A second Delete call throws
        ' here, before the batch count is raised again.
        m_oPageElement.Delete()
        m_oPageElement = Nothing
        ' Adds one page to the owning batch's deleted-pages count.
        m_oACBatch.IncrementPagesDeleted(1)
        BatchLogger.LogDebug("ACPage", "Delete", "Deleting Page element", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Lets go of the page element (the host's COM object); the page is not used afterwards.
    ''' </summary>
    Public Sub Dispose()
        m_oPageElement = Nothing
    End Sub

#Region "Barcode support"

    Public Property ACBarcodes() As List(Of ACBarcode)
        Get
            Return m_barcodes
        End Get
        Set(value As List(Of ACBarcode))
            m_barcodes = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Rejects the page
    ''' </summary>
    Public Sub Reject(Optional ByVal sNote As String = "")
        BatchLogger.LogDebug("ACPage", "Reject", "Rejecting the page", MethodStartEnd.Start)
        m_oPageElement.AttributeValue(ATTRIBVAL_REJECTED) = BoolConverter.ConvertBack(True)
        ' An empty note keeps any earlier note. A Nothing note throws on Length.
        If sNote.Length > 0 Then m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = sNote
        BatchLogger.LogDebug("ACPage", "Reject", "Rejecting the page", MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Resets the page to unrejected state
    ''' </summary>
    Public Sub Unreject()
        ' Clears only the flag; the rejection note stays in place.
        m_oPageElement.AttributeValue(ATTRIBVAL_REJECTED) = BoolConverter.ConvertBack(False)
    End Sub

    ''' <summary>
    ''' Returns True if the page was rejected
    ''' </summary>
    Public ReadOnly Property IsRejected() As Boolean
        Get
            Return BoolConverter.Convert(m_oPageElement.AttributeValue(ATTRIBVAL_REJECTED))
        End Get
    End Property

    ''' <summary>
    ''' Note set during the last rejection
    ''' </summary>
    Public Property RejectNote() As String
        Get
            Return m_oPageElement.AttributeValue(ATTRIBVAL_NOTE)
        End Get

        Set(value As String)
            m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = value
            BatchLogger.LogDebug("ACPage", "RejectNote", [String].Format("Sets the note that was set during the last rejection with value: {0}", value))
        End Set
    End Property

    Public Sub SetNote(ByVal sNoteText As String)
        BatchLogger.LogDebug("ACPage", "SetNote", [String].Format("Sets the note with text: {0}", sNoteText))
        ' Replaces the whole note, unlike AppendNote.
        m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = sNoteText
    End Sub

    ''' <summary>
    ''' Appends a note
    ''' </summary>
    Public Sub AppendNote(ByVal sNoteText As String)
        BatchLogger.LogDebug("ACPage", "AppendNote", [String].Format("Appends the note with text: {0}", sNoteText), MethodStartEnd.Start)

        ' Joins with " - ", so "Torn" followed by "Blurred" gives "Torn - Blurred". An empty note
        ' takes the new text without a separator.
        If m_oPageElement.AttributeValue(ATTRIBVAL_NOTE).Length > 0 Then
            m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) + " - " + sNoteText
        Else
            m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = sNoteText
        End If
        BatchLogger.LogDebug("ACPage", "AppendNote", [String].Format("Appends the note with text: {0}", sNoteText), MethodStartEnd.End)
    End Sub

    ''' <summary>
    ''' Clear note
    ''' </summary>
    Public Sub ClearNote()
        BatchLogger.LogDebug("ACPage", "ClearNote", "Clear note")

        ' Writes only when a note exists, so an already empty note is not rewritten.
        If m_oPageElement.AttributeValue(ATTRIBVAL_NOTE).Length > 0 Then
            m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = ""
        End If


    End Sub

    ''' <summary>
    ''' Returns True if one or more pages contains an e-document
    ''' </summary>
    Public ReadOnly Property IsEDocument() As Boolean
        Get
            Return m_bIsEDocument
        End Get
    End Property

    ''' <summary>
    ''' Checks if the specified page(s) contains an e-document
    ''' </summary>
    ''' <param name="oPageElement">The root of the element to check</param>
    Public Shared Function GetIsEDocument(ByVal oPageElement As Capture.SDK.Data.IACDataElement) As Boolean
        Dim strExt As String = oPageElement.AttributeValue(ATTRIBVAL_EXTENSION)

        ' An empty extension or "tif" in any letter case means an image page. Anything else,
        ' including "tiff" or ".tif", counts as an e-document.
        If Len(strExt) > 0 AndAlso strExt.ToLower <> "tif" Then
            BatchLogger.LogDebug("ACPage", "GetIsEDocument", "Check if the specified page(s) contains an e-document;e-document=True")
            Return True
        End If

        BatchLogger.LogDebug("ACPage", "GetIsEDocument", "Check if the specified page(s) contains an e-document;e-document=False")
        Return False
    End Function

#Region " Constants "

    Public Const XML_Collection As String = "Pages"
    Public Const XML_Name As String = "Page"
    Public Const ATTRIBVAL_NOTE As String = "Note"
    Public Const ATTRIBVAL_REJECTED As String = "Rejected"
    Public Const ATTRIBVAL_EXTENSION As String = "Extension"
    Public Const ATTRIBVAL_IMAGEFILE As String = "ImageFile"
    Public Const ATTRIBVAL_HORZDPI As String = "HorzDpi"
    Public Const ATTRIBVAL_VERTDPI As String = "VertDpi"
    Public Const ATTRIBVAL_COLORIMAGE As String = "ColorImage"
    Public Const ATTRIBVAL_COLORPROCESSED As String = "ColorProcessed"
    Public Const ATTRIBVAL_COLORTHESHOLDED As String = "ColorThresholded"

    '' The ATTRIBVAL_PageGuid constant - extension of KC object model
    Public Const ATTRIBVAL_PageGUID As String = "PageGUID"
#End Region

#Region " Member Vars "

    Private m_oPageElement As Capture.SDK.Data.IACDataElement

    Private m_bIsEDocument As Boolean

    Private m_OriginalFilename As String

    Private m_XResolution As Integer
    Private m_YResolution As Integer

    Private m_PageIndex As Integer

    Private m_PageGUID As String = String.Empty

#End Region

#Region "Member Variables"

    Private m_oACBatch As ACBatch

#End Region

    ''' <summary>
    ''' Starts empty so ACBarcodes is not Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private m_barcodes As New List(Of ACBarcode)()

    Public MustOverride Sub LoadCSS()

End Class
