''' <summary>
''' Wraps one batch-module data element by copying its ModuleID, ExceptionModuleID, SiteGUID,
''' SiteName and Enabled attributes into fields once, in the constructor, and exposing them as
''' read-only properties. Because the values are cached, later changes to the element are not seen.
''' The properties keep working after Dispose, which only releases the COM reference to the element.
''' </summary>
Public Class ACBatchModule
  Implements IDisposable

#Region "XML elements and attributes"
  ''' <summary>
  ''' Attribute names that the constructor reads from the module element.
  ''' </summary>
  Public Const ATTRIBVAL_ModuleID As String = "ModuleID"
  Public Const ATTRIBVAL_ExceptionModuleID As String = "ExceptionModuleID"
  Public Const ATTRIBVAL_SiteGUID As String = "SiteGUID"
  Public Const ATTRIBVAL_SiteName As String = "SiteName"
  Public Const ATTRIBVAL_Enabled As String = "Enabled"
  Public Const XML_Name As String = "BatchModule"
  Public Const XML_Collection As String = "BatchModules"
#End Region

#Region "Member variables and construction"

  Private m_oModuleElement As DBLiteOpt.ACDataElement
  Private m_ModuleID As String
  Private m_ExceptionModuleID As String
  Private m_SiteGUID As String
  Private m_SiteName As String
  Private m_Enabled As Boolean
  Private _disposed As Boolean = False

  Public Sub New(ByVal oModuleElement As DBLiteOpt.ACDataElement)
    m_oModuleElement = oModuleElement
    m_ModuleID = oModuleElement.AttributeValue(ATTRIBVAL_ModuleID)
    m_ExceptionModuleID = oModuleElement.AttributeValue(ATTRIBVAL_ExceptionModuleID)
    m_SiteGUID = oModuleElement.AttributeValue(ATTRIBVAL_SiteGUID)
    m_SiteName = oModuleElement.AttributeValue(ATTRIBVAL_SiteName)
    ' Only the exact string "1" enables the module, so "true", " 1" or "0" all give False.
    m_Enabled = oModuleElement.AttributeValue(ATTRIBVAL_Enabled).Equals("1")
  End Sub

#End Region

#Region "Dispose Logic"

  Public Sub Dispose() Implements System.IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  ''' <summary>
  ''' The _disposed flag makes repeated Dispose calls do nothing, so ReleaseComObject runs at most
  ''' once on the element.
  ''' </summary>
  Private Sub Dispose(ByVal disposing As Boolean)
    If Not _disposed Then
      If Not m_oModuleElement Is Nothing Then
        System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oModuleElement)
        m_oModuleElement = Nothing
      End If
      _disposed = True
    End If
  End Sub

#End Region

#Region "Public properties"

  Public ReadOnly Property ModuleID() As String
    Get
      Return m_ModuleID
    End Get
  End Property

  Public ReadOnly Property ExceptionModuleID() As String
    Get
      Return m_ExceptionModuleID
    End Get
  End Property

  Public ReadOnly Property SiteGUID() As String
    Get
      Return m_SiteGUID
    End Get
  End Property

  Public ReadOnly Property SiteName() As String
    Get
      Return m_SiteName
    End Get
  End Property

  Public ReadOnly Property Enabled() As Boolean
    Get
      Return m_Enabled
    End Get
  End Property

#End Region


End Class
