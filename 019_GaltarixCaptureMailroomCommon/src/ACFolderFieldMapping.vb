' Holds one folder field's mapping: a name fixed at construction, a paired folder field name, and
' flags for verification, presence and use as a display field. The constructor sets only the name
' and the presence flag, and logs the start and end of that work.
Imports Galtarix.Mailroom.Logger

Public Class ACFolderFieldMapping
    ''' <summary>
    ''' Starts empty and is set only by the constructor, because ACFolderFieldName is read-only.
    ''' </summary>
    Private m_ACFolderFieldName As String = ""
    Private m_XFolderFieldName As String = ""
    ''' <summary>
    ''' Unless set later, the field is not used as a display field.
    ''' </summary>
    Private m_bUseAsDisplayField as Boolean = false
''' <summary>
''' Unset, this is False, so a new mapping does not ask for verification.
''' </summary>
Private m_bVerify As Boolean

Public Property Verify As Boolean
Get
Return m_bVerify
End Get
Set(ByVal value As Boolean)
m_bVerify = value
End Set
End Property

Private m_bExistsInAC As Boolean

Public Property ExistsInAC As Boolean
Get
Return m_bExistsInAC
End Get
Set(value As Boolean)
m_bExistsInAC = value
End Set
End Property

    Public Property UseAsDisplayField() As Boolean
        Get
            UseAsDisplayField = m_bUseAsDisplayField
        End Get
        Set
            m_bUseAsDisplayField = value
        End Set
    End Property

    Public ReadOnly Property ACFolderFieldName() As String
        Get
            Return m_ACFolderFieldName
        End Get
    End Property

    Public Property XFolderFieldName() As String
        Get
            XFolderFieldName = m_XFolderFieldName
        End Get
        Set(ByVal Value As String)
            m_XFolderFieldName = Value
        End Set
    End Property

    ''' <summary>
    ''' The caller must say whether the field already exists.
    ''' </summary>
    Public Sub New(ByVal sACFolderFieldName As String, bExistsInAC as boolean)
        BatchLogger.LogDebug("ACFolderFieldMapping", "CTOR", "Initialize KC folder field mapping", MethodStartEnd.Start, False)
m_ACFolderFieldName = sACFolderFieldName
m_bExistsInAC = bExistsInAC
        BatchLogger.LogDebug("ACFolderFieldMapping", "CTOR", "Initialize KC folder field mapping", MethodStartEnd.End, False)
    End Sub
End Class
