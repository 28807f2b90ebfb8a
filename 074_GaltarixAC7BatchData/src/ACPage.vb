' Represents one page of a batch on top of its data element, giving typed access to page
' attributes such as rejection, notes, colour flags and resolution, plus page-scoped CSS values.
' The constructor reads the image file name, e-document status and resolutions once. Other
' attributes are read and written on the element each time they are used. Delete removes the
' element and reports the removal to the owning batch, while Dispose only releases the COM
' reference.
Imports DBLiteOpt

''' <summary>
''' Derived classes must supply LoadCSS; every other member works on the element held here.
''' </summary>
Public MustInherit Class ACPage
    Implements IDisposable
    Private _disposed As Boolean = False
   Private m_oPageElement As ACDataElement

   Private m_bIsEDocument As Boolean = False

   Private m_OriginalFilename As String

   Private m_XResolution As Integer = 0
   Private m_YResolution As Integer = 0
   Private m_PageIndex As Integer       '  index of page within internal collection
   Private m_oACBatch As ACBatch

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

   Public MustOverride Sub LoadCSS()
   ''' <summary>
   ''' The image file name is resolved to a full path once, here; later changes to the element's
   ''' ImageFile attribute are not seen by OriginalImageFilename.
   ''' </summary>
   Sub New(ByVal oPage As ACDataElement, ByVal PageIndex As Integer, ByVal oACBatch As ACBatch)
        m_oACBatch = oACBatch
        m_oPageElement = oPage
        m_PageIndex = PageIndex

        m_OriginalFilename = oPage.AttributeValue(ATTRIBVAL_IMAGEFILE)

        ' A relative name is resolved against the process's current directory at construction
        ' time.
        Dim Info As System.IO.FileInfo = New System.IO.FileInfo(m_OriginalFilename)
        m_OriginalFilename = Info.FullName

        ' E-documents keep both resolutions at 0; their DPI attributes are never read.
        m_bIsEDocument = GetIsEDocument(oPage)
        If m_bIsEDocument = False Then
            m_XResolution = oPage.AttributeValue(ATTRIBVAL_HORZDPI)
            m_YResolution = oPage.AttributeValue(ATTRIBVAL_VERTDPI)
        End If
    End Sub

    ''' <summary>
    ''' Releases only the COM reference; the page element stays in the batch, unlike Delete.
    ''' </summary>
    Private Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            If Not m_oPageElement Is Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oPageElement)
                m_oPageElement = Nothing
            End If
            _disposed = True
        End If
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


   ''' <summary>
   ''' Assumes a four-character extension including the dot, e.g. "scan.tif" becomes "scant.tif"; a
   ''' name shorter than four characters makes Left raise an ArgumentException.
   ''' </summary>
   Public Shared Function GetBitonalFilename(ByVal Filename As String) As String
      ' Insert a 't' in front of the last four characters (the extension)
      GetBitonalFilename = Microsoft.VisualBasic.Left(Filename, Len(Filename) - 4) & "t" & Microsoft.VisualBasic.Right(Filename, 4)
   End Function

   ''' <summary>
   ''' Each CSS member passes CSSType.cssPage so modXML works on page-level values of this element
   ''' only.
   ''' </summary>
   Public Function GetCSSCount() As Integer
      GetCSSCount = modXML.GetCSSCount(m_oPageElement, CSSType.cssPage)
   End Function

   Public Sub GetCSSByIndex(ByVal Index As Integer, ByRef CSSName As String, ByRef CSSValue As String, ByVal bUseUTF7Encoding As Boolean)
      modXML.GetCSSByIndex(m_oPageElement, CSSType.cssPage, Index, CSSName, CSSValue, bUseUTF7Encoding)
   End Sub

   Public Function GetCSSValue(ByVal CSSName As String, ByVal bUseUTF7Encoding As Boolean) As String
      GetCSSValue = modXML.GetCSSValue(m_oPageElement, CSSType.cssPage, CSSName, bUseUTF7Encoding)
   End Function

   Public Sub SetCSSValue(ByVal CSSName As String, ByVal Value As String, ByVal bUseUTF7Encoding As Boolean)
      modXML.SetCSSValue(m_oPageElement, CSSType.cssPage, CSSName, Value, bUseUTF7Encoding)
   End Sub

   Public Function CSSValueIsTrue(ByVal CSSName As String, ByVal bUseUTF7Encoding As Boolean) As Boolean
      CSSValueIsTrue = modXML.CSSValueIsTrue(m_oPageElement, CSSType.cssPage, CSSName, bUseUTF7Encoding)
   End Function

   Public ReadOnly Property DataElement() As ACDataElement
      Get
         DataElement = m_oPageElement
      End Get
   End Property

   ''' <summary>
   ''' The getter treats only "1" as true, and the setter always writes "1" or "0"; the two colour
   ''' flags below follow the same rule.
   ''' </summary>
   Public Property IsColorImage() As Boolean
      Get
         IsColorImage = m_oPageElement.AttributeValue(ATTRIBVAL_COLORIMAGE).Equals("1")
      End Get
      Set(ByVal value As Boolean)
         If value = True Then
            m_oPageElement.AttributeValue(ATTRIBVAL_COLORIMAGE) = "1"
         Else
            m_oPageElement.AttributeValue(ATTRIBVAL_COLORIMAGE) = "0"
         End If
      End Set
   End Property

   Public Property IsColorThresholded() As Boolean
      Get
         IsColorThresholded = m_oPageElement.AttributeValue(ATTRIBVAL_COLORTHESHOLDED).Equals("1")
      End Get
      Set(ByVal value As Boolean)
         If value = True Then
            m_oPageElement.AttributeValue(ATTRIBVAL_COLORTHESHOLDED) = "1"
         Else
            m_oPageElement.AttributeValue(ATTRIBVAL_COLORTHESHOLDED) = "0"
         End If
      End Set
   End Property

   Public Property IsColorProcessed() As Boolean
      Get
         IsColorProcessed = m_oPageElement.AttributeValue(ATTRIBVAL_COLORPROCESSED).Equals("1")
      End Get
      Set(ByVal value As Boolean)
         If value = True Then
            m_oPageElement.AttributeValue(ATTRIBVAL_COLORPROCESSED) = "1"
         Else
            m_oPageElement.AttributeValue(ATTRIBVAL_COLORPROCESSED) = "0"
         End If
      End Set
   End Property

   Public ReadOnly Property ImageFilename() As String
      Get
         ' 12-15-04:  This property has been deprecated (see notes below); 
         ' It has been temporarily modified to ensure backward compatibility:
         ' Internally, it still references the Original ImageFile name under the hood ...
         ImageFilename = OriginalImageFilename
      End Get
   End Property

   ' v5.0 SCR 35280: This has been modified
   '   Ensure that the ImageFile referenced by the Batch node is always the Original (Unprocessed) File
   '   Therefore, don't save processed filenames back to the Image (only Original image) than is referenced in the Batch file
   Public ReadOnly Property OriginalImageFilename() As String
      Get
         OriginalImageFilename = m_OriginalFilename
      End Get
   End Property

   Public Property PageIndex() As Integer
      Get
         PageIndex = m_PageIndex
      End Get
      Set(ByVal value As Integer)
         m_PageIndex = value
      End Set
   End Property

   Public ReadOnly Property XResolution() As Integer
      Get
         XResolution = m_XResolution
      End Get
   End Property

   Public ReadOnly Property YResolution() As Integer
      Get
         YResolution = m_YResolution
      End Get
   End Property

   ''' <summary>
   ''' After this the element reference is Nothing, so any other member that touches it will fail on
   ''' this instance; the batch's deleted-page count goes up by one.
   ''' </summary>
   Friend Sub Delete()
      m_oPageElement.Delete()
      m_oPageElement = Nothing
      m_oACBatch.IncrementPagesDeleted(1)
   End Sub

   ''' <summary>
   ''' Sets the rejected flag and, only when sNote is non-empty, replaces any existing note; an
   ''' empty note leaves the old note in place.
   ''' </summary>
   Public Sub Reject(Optional ByVal sNote As String = "")
      m_oPageElement.AttributeValue(ATTRIBVAL_REJECTED) = "1"
      ' v4.6 SCR 6964: Automatically record Note if passed so that client need only call AddPage to specify note and reject the page
      If sNote.Length > 0 Then
         m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = sNote
      End If
   End Sub

   Public Sub Unreject()
      m_oPageElement.AttributeValue(ATTRIBVAL_REJECTED) = "0"
   End Sub

   Public ReadOnly Property IsRejected() As Boolean
      Get
         IsRejected = m_oPageElement.AttributeValue(ATTRIBVAL_REJECTED).Equals("1")
      End Get
   End Property

   Public Property RejectNote() As String
      Get
         RejectNote = m_oPageElement.AttributeValue(ATTRIBVAL_NOTE)
      End Get
      Set(ByVal value As String)
         '   v3.8 SCR 66598_X add XML_Name method for setting "Note" attrib value
         m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = value
      End Set
   End Property

   Public Sub SetNote(ByVal sNoteText As String)
      m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = sNoteText
   End Sub

   ''' <summary>
   ''' Joins with " - ", e.g. existing "Skewed" plus "Blank" gives "Skewed - Blank"; an empty note
   ''' just takes the new text.
   ''' </summary>
   Public Sub AppendNote(ByVal sNoteText As String)
      If m_oPageElement.AttributeValue(ATTRIBVAL_NOTE).Length > 0 Then
         m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) & " - " & sNoteText
      Else
         m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = sNoteText
      End If
   End Sub

   ''' <summary>
   ''' Writes only when a note exists, so an already empty note causes no element write.
   ''' </summary>
   Public Sub ClearNote()
      If m_oPageElement.AttributeValue(ATTRIBVAL_NOTE).Length > 0 Then
         m_oPageElement.AttributeValue(ATTRIBVAL_NOTE) = ""
      End If
   End Sub

   Public ReadOnly Property IsEDocument() As Boolean
      Get
         Return m_bIsEDocument
      End Get
   End Property

   ''' <summary>
   ''' Any non-empty extension other than "tif" (in any letter case) marks an e-document; a missing
   ''' or empty extension, or "TIF", means an image page.
   ''' </summary>
   Private Function GetIsEDocument(ByVal oPageElement As ACDataElement) As Boolean
      Dim sExt As String = oPageElement.AttributeValue(ATTRIBVAL_EXTENSION)
      If Len(sExt) > 0 Then
         If sExt.ToLower <> "tif" Then
            Return True
         End If
      End If
      Return False

   End Function

End Class
