Option Explicit On
Option Strict On

''' <summary>
''' This class wraps a <c>BatchHistoryEntry</c> XML element and allows
''' accessing the <c>ModuleID</c>, <c>UserID</c> and <c>StationID</c> attributes.
''' </summary>
Public Class ACBatchHistoryEntry
   Implements IDisposable

   ''' <summary>
   ''' The <c>ModuleID</c> attribute.
   ''' </summary>
   Public Const ATTRIBVAL_ModuleID As String = "ModuleID"
   ''' <summary>
   ''' The <c>UserID</c> attribute.
   ''' </summary>
   Public Const ATTRIBVAL_UserID As String = "UserID"
   ''' <summary>
   ''' The <c>StationID</c> attribute.
   ''' </summary>
   Public Const ATTRIBVAL_StationID As String = "StationID"

   ''' <summary>
   ''' The <c>BatchHistoryEntry</c> XML element name.
   ''' </summary>
   Public Const XML_Name As String = "BatchHistoryEntry"
   ''' <summary>
   ''' The <c>BatchHistoryEntries</c> XML collection name.
   ''' </summary>
   Public Const XML_Collection As String = "BatchHistoryEntries"

   Private _disposed As Boolean = False
   Private m_oBatchHistoryEntryElement As DBLiteOpt.ACDataElement
   Private m_sModuleID As String
   Private m_sUserID As String
   Private m_sStationID As String

   ''' <summary>
   ''' ACBatchHistoryEntry constructor, 
   ''' fills out the local vars so that we don't have to go out to the XML for every query of the attribs
   ''' </summary>
   ''' 
   ''' <param name="oBatchHistoryEntryElement"></param>
   ''' 
   Public Sub New(ByVal oBatchHistoryEntryElement As DBLiteOpt.ACDataElement)
      ' Attributes are read only once, here. Later changes to the element are not seen through
      ' these properties.
      m_oBatchHistoryEntryElement = oBatchHistoryEntryElement
      m_sModuleID = oBatchHistoryEntryElement.AttributeValue(ATTRIBVAL_ModuleID)
      m_sUserID = oBatchHistoryEntryElement.AttributeValue(ATTRIBVAL_UserID)
      m_sStationID = oBatchHistoryEntryElement.AttributeValue(ATTRIBVAL_StationID)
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
   ''' 
   ''' <param name="disposing">Dispose called or Finalize</param>
   ''' 
   Private Sub Dispose(ByVal disposing As Boolean)
      ' The flag makes a second Dispose call do nothing.
      If Not Me._disposed Then

         '// release the ac objects.  Arguably, this isn't needed when being called by the GC
         If Not m_oBatchHistoryEntryElement Is Nothing Then
            ' Releases the COM wrapper. The cached IDs below stay readable after Dispose.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oBatchHistoryEntryElement)
            m_oBatchHistoryEntryElement = Nothing
         End If

         Me._disposed = True
      End If
   End Sub

   ''' <summary>
   ''' The value of the <c>ModuleID</c> attribute.
   ''' </summary>
   ''' <value>The value of the <c>ModuleID</c> attribute.</value>
   ''' 
   Public ReadOnly Property ModuleID() As String
      Get
         ' Returns the value cached at construction, or Nothing if the attribute was absent.
         ModuleID = m_sModuleID
      End Get
   End Property

   ''' <summary>
   ''' The value of the <c>UserID</c> attribute.
   ''' </summary>
   ''' <value>The value of the <c>UserID</c> attribute.</value>
   ''' 
   Public ReadOnly Property UserID() As String
      Get
         UserID = m_sUserID
      End Get
   End Property

   ''' <summary>
   ''' The value of the <c>StationID</c> attribute.
   ''' </summary>
   ''' <value>The value of the <c>StationID</c> attribute.</value>
   ''' 
   Public ReadOnly Property StationID() As String
      Get
         StationID = m_sStationID
      End Get
   End Property

End Class
