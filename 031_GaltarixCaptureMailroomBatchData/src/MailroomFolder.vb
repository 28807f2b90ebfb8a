' Wraps a Capture folder element of a mailroom batch. It keeps a one-based index, a cached
' identifier and a link to its XFolder. The batch given to the constructor supplies the batch
' mapping that the folder mapping and the display templates are read from. SetDisplayText returns
' False and does nothing until an XFolder is assigned through the XFolder property. The base
' builds child elements through the two InternalCreate overrides, so the batch passed to them must
' be a MailroomBatch.
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Cascade.XDoc

Namespace Galtarix.Capture.Mailroom.BatchData

    ''' <summary>
    ''' A folder of a mailroom batch, paired with its XFolder (through the "__FLDGUID" XValue and the folder's
    ''' TM.XGUID custom storage string). Its valid and verified flags are kept in its custom storage strings.
    ''' </summary>
    Public Class MailroomFolder
        Inherits ACFolder

        ''' <summary>
        ''' Holds one more than the zero-based index given to the constructor or SetInternalIndex;
        ''' index 0 is reported as 1.
        ''' </summary>
        Private m_InternalIndex As Integer
        ''' <summary>
        ''' Cache for the TM.XGUID custom storage string; the GUID getter fills it while it is
        ''' empty.
        ''' </summary>
        Private m_sGUID As String = ""
        Private m_oMailroomBatch As MailroomBatch
        Private m_oXFolder As CscXFolder

        Public Sub New(ByVal oFolder As IACDataElement, ByVal nInternalIndex As Integer, ByVal oMailroomBatch As MailroomBatch, ByVal oParentFolder As ACFolder)
            MyBase.New(oFolder, oMailroomBatch, oParentFolder)
            m_oMailroomBatch = oMailroomBatch
            ' The index is kept one-based.
            m_InternalIndex = nInternalIndex + 1
        End Sub

        ''' <summary>
        ''' Only "1" reads as True, so a missing or any other stored value reads as False.
        ''' </summary>
        Public Property IsValid() As Boolean
            Get
                Return GetCssValue("TM.Valid", modXML.GetUseUTF7Encoding()) = "1"
            End Get
            Set(ByVal value As Boolean)
                SetCssValue("TM.Valid", If(value, "1", "0"), modXML.GetUseUTF7Encoding())
            End Set
        End Property

        Public Property IsVerified() As Boolean
            Get
                Return GetCssValue("TM.Verified", modXML.GetUseUTF7Encoding()) = "1"
            End Get
            Set(ByVal value As Boolean)
                SetCssValue("TM.Verified", If(value, "1", "0"), modXML.GetUseUTF7Encoding())
            End Set
        End Property

        ''' <summary>
        ''' Creates the folder's identifier, upper case in braces, and stores it (TM.XGUID).
        ''' </summary>
        Public Function InitGUID() As String
            ' Going through the GUID setter stores the custom storage string and the cache
            ' together, so the returned value matches what was stored.
            Me.GUID = "{" & UCase(System.Guid.NewGuid().ToString()) & "}"
            Return m_sGUID
        End Function

        Public Property GUID() As String
            Get
                ' While the cache is empty, every read goes to the custom storage string again; a
                ' folder with no TM.XGUID keeps returning an empty string.
                If Len(m_sGUID) = 0 Then
                    m_sGUID = GetCssValue("TM.XGUID", modXML.GetUseUTF7Encoding())
                End If
                Return m_sGUID
            End Get
            Set(ByVal Value As String)
                SetCssValue("TM.XGUID", Value, modXML.GetUseUTF7Encoding())
                m_sGUID = Value
            End Set
        End Property

        Public ReadOnly Property FolderMapping() As ACFolderMapping
            Get
                ' Looked up anew on each access by the folder's class name, so a changed class
                ' name yields its own mapping.
                Return m_oMailroomBatch.BatchMapping.GetFolderMappingByFolderClassName(Me.FolderClassName)
            End Get
        End Property

        ''' <summary>
        ''' The XFolder's display name from the template of its level; True when it changed.
        ''' </summary>
        Public Function SetDisplayText() As Boolean
            If m_oXFolder Is Nothing Then
                Return False
            End If
            Dim templates As SortedList(Of String, String) = m_oMailroomBatch.BatchMapping.GetDisplayTextTemplatesPerFolder()
            Dim sTemplate As String = String.Empty
            ' Templates are keyed by the level as text; level 2 uses the key "2". A level with no
            ' template passes an empty template.
            If templates.ContainsKey(m_oXFolder.Level.ToString()) Then
                sTemplate = templates(m_oXFolder.Level.ToString())
            End If
            Dim sDisplayText As String = DisplayText.GetDisplayTextForFolder(sTemplate, m_oXFolder)
            ' The names are compared before writing, so the result tells the caller whether
            ' anything changed.
            If m_oXFolder.Displayname <> sDisplayText Then
                m_oXFolder.Displayname = sDisplayText
                Return True
            End If
            Return False
        End Function

        Public Property XFolder() As CscXFolder
            Get
                Return m_oXFolder
            End Get
            Set(ByVal Value As CscXFolder)
                m_oXFolder = Value
            End Set
        End Property

        Public Overrides Sub SetInternalIndex(ByVal nFolderIndex As Integer)
            m_InternalIndex = nFolderIndex + 1
        End Sub

        Public Overrides ReadOnly Property InternalIndex() As Integer
            Get
                Return m_InternalIndex
            End Get
        End Property

        ''' <summary>
        ''' Children are built as mailroom types, so the tree holds MailroomDocument and MailroomFolder objects.
        ''' </summary>
        Public Overrides Function InternalCreateDocument(ByVal oDocumentElement As IACDataElement, ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACDocument
            ' CType throws an InvalidCastException when the batch is not a MailroomBatch.
            Return New MailroomDocument(oDocumentElement, nInternalIndex, Me, CType(oACBatch, MailroomBatch))
        End Function

        Public Overrides Function InternalCreateFolder(ByVal oFolderElement As IACDataElement, ByVal nInternalIndex As Integer, ByVal oParentFolder As ACFolder, ByVal oACBatch As ACBatch) As ACFolder
            ' The MailroomFolder constructor takes the batch before the parent folder, which is
            ' the reverse of this method's order.
            Return New MailroomFolder(oFolderElement, nInternalIndex, CType(oACBatch, MailroomBatch), oParentFolder)
        End Function

    End Class

End Namespace
