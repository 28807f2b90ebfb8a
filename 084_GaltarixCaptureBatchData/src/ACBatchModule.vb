' Wraps one batch module data element, reading its module ID, exception module ID, site GUID, site
' name and enabled flag once when constructed and exposing them as read-only properties.
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Capture.Backend
Imports Galtarix.Mailroom.Logger

Public Class ACBatchModule
  Public Const ATTRIBVAL_ModuleID As String = "ModuleID"
  Public Const ATTRIBVAL_ExceptionModuleID As String = "ExceptionModuleID"
  Public Const ATTRIBVAL_SiteGUID As String = "SiteGUID"
  Public Const ATTRIBVAL_SiteName As String = "SiteName"
  Public Const ATTRIBVAL_Enabled As String = "Enabled"
  Public Const XML_Name As String = "BatchModule"
  Public Const XML_Collection As String = "BatchModules"
  ''' <summary>
  ''' Kept after construction, but in this class it is only used in the constructor's debug message.
  ''' </summary>
  Private m_oModuleElement As IACDataElement
  Private m_ModuleID As String
  Private m_ExceptionModuleID As String
  Private m_SiteGUID As String
  Private m_SiteName As String
  Private m_Enabled As Boolean
  ''' <summary>
  ''' Every attribute is read here exactly once, so the properties return these cached values rather
  ''' than re-reading the element.
  ''' </summary>
  Public Sub New(ByVal oModuleElement As IACDataElement)
    BatchLogger.LogDebug("ACBatchModule", "CTOR", "Initialize KC batch modules", MethodStartEnd.Start, False)
    m_oModuleElement = oModuleElement
    m_ModuleID = oModuleElement.AttributeValue(ATTRIBVAL_ModuleID)
    m_ExceptionModuleID = oModuleElement.AttributeValue(ATTRIBVAL_ExceptionModuleID)
    m_SiteGUID = oModuleElement.AttributeValue(ATTRIBVAL_SiteGUID)
    m_SiteName = oModuleElement.AttributeValue(ATTRIBVAL_SiteName)
    ' Enabled is the only attribute not stored as raw text; BoolConverter turns its string value
    ' into the Boolean that the Enabled property returns.
    m_Enabled = BoolConverter.Convert(oModuleElement.AttributeValue(ATTRIBVAL_Enabled))
    ' Written between the start and end markers so the read values appear inside the constructor's
    ' logged span.
    BatchLogger.LogDebug("ACBatchModule", "CTOR", $"ModuleElement: {m_oModuleElement};ModuleID: {m_ModuleID};ExceptionalModuleID: {m_ExceptionModuleID};SiteGUID: {m_SiteGUID};SiteName: {m_SiteName};Enabled: {m_Enabled}", MethodStartEnd.None, False)
    BatchLogger.LogDebug("ACBatchModule", "CTOR", "Initialize KC batch modules", MethodStartEnd.[End], False)
  End Sub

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
End Class
