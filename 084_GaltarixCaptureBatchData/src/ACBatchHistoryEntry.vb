' Wraps one batch history entry element and reads its module, user and station attributes once, in
' the constructor. The values are cached in read-only fields and returned by the properties
' unchanged, so every getter is a plain field read with no further calls to the element.
Imports Galtarix.Cascade.Extensions.Common.Logger

Public Class ACBatchHistoryEntry
    ''' <summary>
    ''' Attribute names passed to AttributeValue in the constructor to fetch each cached value.
    ''' </summary>
    Public Const ATTRIBVAL_ModuleID As String = "ModuleID"
    Public Const ATTRIBVAL_UserID As String = "UserID"
    Public Const ATTRIBVAL_StationID As String = "StationID"

    Public Const XML_Name As String = "BatchHistoryEntry"
    Public Const XML_Collection As String = "BatchHistoryEntries"

    Private ReadOnly m_oBatchHistoryEntryElement As Galtarix.Capture.SDK.Data.IACDataElement
    Private ReadOnly m_sModuleID As String
    Private ReadOnly m_sUserID As String
    Private ReadOnly m_sStationID As String

    Public Sub New(oBatchHistoryEntryElement As Galtarix.Capture.SDK.Data.IACDataElement)
        ModuleTrace(TraceEventType.Verbose, "Initialize KC batch history")
        m_oBatchHistoryEntryElement = oBatchHistoryEntryElement
        ' The attributes are read only here, so later changes to the element's attributes are not
        ' seen through the properties.
        m_sModuleID = oBatchHistoryEntryElement.AttributeValue(ATTRIBVAL_ModuleID)
        m_sUserID = oBatchHistoryEntryElement.AttributeValue(ATTRIBVAL_UserID)
        m_sStationID = oBatchHistoryEntryElement.AttributeValue(ATTRIBVAL_StationID)
        ModuleTrace(TraceEventType.Verbose, "Initialize KC batch history", 2)
    End Sub

    'public properties

    Public ReadOnly Property ModuleID As String
        Get
            Return m_sModuleID
        End Get
    End Property

    Public ReadOnly Property UserID As String
        Get
            Return m_sUserID
        End Get
    End Property

    Public ReadOnly Property StationID As String
        Get
            Return m_sStationID
        End Get
    End Property
End Class
