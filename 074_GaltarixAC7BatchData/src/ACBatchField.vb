Option Explicit On
Option Strict On

''' <summary>
''' This class wraps a <c>BatchField</c> XML element and allows
''' accessing the <c>Name</c> and <c>Value</c> attributes.
''' </summary>
Public Class ACBatchField
   Implements IDisposable

   ''' <summary>
   ''' The <c>Name</c> attribute.
   ''' </summary>
   Public Const ATTRIBVAL_Name As String = "Name"
   ''' <summary>
   ''' The <c>Value</c> attribute.
   ''' </summary>
   Public Const ATTRIBVAL_Value As String = "Value"
   ''' <summary>
   ''' The <c>Valid</c> attribute.
   ''' </summary>
   Public Const ATTRIBVAL_Valid As String = "Valid"

   ''' <summary>
   ''' The <c>BatchField</c> XML element name.
   ''' </summary>
   Public Const XML_Name As String = "BatchField"
   ''' <summary>
   ''' The <c>BatchFields</c> XML collection name.
   ''' </summary>
   Public Const XML_Collection As String = "BatchFields"

   Private _disposed As Boolean = False
   Private m_oBatchFieldElement As DBLiteOpt.ACDataElement
   Private m_sName As String
   Private m_sValue As String
   Private m_Valid As Boolean?
   ''' <summary>
   ''' Shared by every instance: once any element throws a COMException on the Valid attribute, all
   ''' later fields stop reading and writing it for the life of the process.
   ''' </summary>
   Private Shared sm_ValidSupported As Boolean = True
   ''' <summary>
   ''' ACBatchField constructor, 
   ''' fills out the local vars so that we don't have to go out to the XML for every query of the attribs
   ''' </summary>
   ''' 
   ''' <param name="oBatchFieldElement"></param>
   ''' 
   Public Sub New(ByVal oBatchFieldElement As DBLiteOpt.ACDataElement)
      m_oBatchFieldElement = oBatchFieldElement
      m_sName = oBatchFieldElement.AttributeValue(ATTRIBVAL_Name)
      m_sValue = oBatchFieldElement.AttributeValue(ATTRIBVAL_Value)

      If sm_ValidSupported Then
         '// Not all versions/tiers of batch data support the Valid attribute.
         '// We will assume that if one batchfield has the attribute, then they all should.
         '// But... batch field collection is still insufficient. 
         '// We could be reading from an up-to-date table, and an older version of KCLite.dll assuming the attribute is there.
         '// We want to recover and still provide legacy support
         Try
            Dim value As String = oBatchFieldElement.AttributeValue(ATTRIBVAL_Valid)
            ' A missing attribute leaves m_Valid without a value, so the first Valid assignment
            ' always writes.
            If Not IsNothing(value) Then
               ' Only the exact text "1" counts as valid; "0", "true" or any other text reads as
               ' False.
               m_Valid = value.Equals("1")
            End If
         Catch oCmEx As System.Runtime.InteropServices.COMException
            '// Either way, we will determine that the Valid attribute is not settable
            sm_ValidSupported = False
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Implementation of Dispose pattern
   ''' to be called from user code
   ''' </summary>
   ''' 
   Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
   End Sub

   ''' <summary>
   ''' Implementation of Dispose pattern
   ''' to be called from Dispose and Finalize
   ''' </summary>
   ''' <param name="disposing">Dispose called or Finalize</param>
   ''' 
   Private Sub Dispose(ByVal disposing As Boolean)
      ' The flag makes repeated Dispose calls do nothing.
      If Not Me._disposed Then

         '// release the ac objects.  Arguably, this isn't needed when being called by the GC
         If Not m_oBatchFieldElement Is Nothing Then
            ' After this the Name and Value getters still return their cached strings, but the
            ' setters have no element to write to.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oBatchFieldElement)
            m_oBatchFieldElement = Nothing
         End If

         Me._disposed = True
      End If
   End Sub

   ''' <summary>
   ''' The <c>Name</c> attribute.
   ''' </summary>
   ''' <value>The <c>Name</c> attribute.</value>
   ''' 
   Public ReadOnly Property Name() As String
      Get
         Name = m_sName
      End Get
   End Property

   ''' <summary>
   ''' The <c>Value</c> attribute.
   ''' </summary>
   ''' <value>The <c>Value</c> attribute.</value>
   ''' 
   Public Property Value() As String
      Get
         Value = m_sValue
      End Get
      Set(ByVal Value As String)
         ' The element is written only on a change, which keeps the cache and the attribute equal.
         ' VB string comparison treats Nothing and "" as equal, so that change writes nothing.
         If (m_sValue <> Value) Then
            m_oBatchFieldElement.AttributeValue(ATTRIBVAL_Value) = Value
            m_sValue = Value
         End If
      End Set
   End Property

   Public WriteOnly Property Valid() As Boolean
      Set(ByVal value As Boolean)
         ' Skips the write when the value is unchanged.
         If (Not m_Valid.HasValue OrElse m_Valid.Value <> value) Then
            ' When Valid is unsupported the assignment is dropped and m_Valid keeps its old state.
            If sm_ValidSupported Then
               '// Not all versions/tiers of batch data support the Valid attribute.
               '// We will assume that if one batchfield has the attribute, then they all should.
               '// write out the new value to the XML
               m_oBatchFieldElement.AttributeValue(ATTRIBVAL_Valid) = IIf(value, "1", "0").ToString
               m_Valid = value
            End If
         End If
      End Set
   End Property
End Class
