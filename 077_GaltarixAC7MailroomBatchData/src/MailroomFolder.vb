' Wraps a batch folder element for the mailroom batch, adding folder flags and a GUID stored as
' CSS values, plus a link to a Cascade XDoc folder whose display name it keeps in step with a
' template chosen by folder level. Every CSS read or write passes the owning batch's
' UseUTF7Encoding flag, so the batch reference set in the constructor is needed until Dispose
' clears it. XFolder must be assigned before the parameterless SetDisplayText can change anything,
' and Dispose releases that COM object. The two Internal factory overrides make the base class
' build MailroomDocument and MailroomFolder children.
Imports Galtarix.AC7.BatchData
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.Mailroom.Common
Imports Galtarix.Cascade.XDoc


Public Class MailroomFolder
    Inherits ACFolder


    Dim _disposed As Boolean = False
    ''' <summary>
    ''' One-based position: the constructor and SetInternalIndex both store the given zero-based
    ''' index plus one, so index 0 becomes 1.
    ''' </summary>
    Private m_InternalIndex As Integer
    ''' <summary>
    ''' Cache of the TM.XGUID value, filled by InitGUID, by the GUID setter, or lazily by the GUID
    ''' getter.
    ''' </summary>
    Private m_sGUID As String = ""
    Private m_oMailroomBatch As MailroomBatch
    Private m_oXFolder As CscXFolder


    Public Sub New(ByVal oFolder As DBLiteOpt.ACDataElement, ByVal nInternalIndex As Integer, ByVal oMailroomBatch As MailroomBatch, ByVal oParentValFolder As MailroomFolder)
        MyBase.New(oFolder, oMailroomBatch, oParentValFolder)

        m_oMailroomBatch = oMailroomBatch
        m_InternalIndex = nInternalIndex + 1
    End Sub

    Public Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Private Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            If (Not m_oXFolder Is Nothing) Then
                ' Releases the runtime's reference to the XDoc COM folder instead of holding it
                ' until finalization; clearing the field makes a second Dispose skip this step.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_oXFolder)
                m_oXFolder = Nothing
            End If
            m_oMailroomBatch = Nothing
            Me._disposed = True
        End If

        MyBase.Dispose()
    End Sub

    Public Property IsValid() As Boolean
        Get
            ' The flag is written as "1" or "0" under TM.Valid, and how the stored text is read
            ' back as a Boolean is left to CSSValueIsTrue.
            Return CSSValueIsTrue("TM.Valid", m_oMailroomBatch.UseUTF7Encoding)
        End Get
        Set(ByVal value As Boolean)
            If (value) Then
                SetCSSValue("TM.Valid", "1", m_oMailroomBatch.UseUTF7Encoding)
            Else
                SetCSSValue("TM.Valid", "0", m_oMailroomBatch.UseUTF7Encoding)
            End If
        End Set
    End Property

    Public Property IsVerified() As Boolean
        Get
            Return CSSValueIsTrue("TM.Verified", m_oMailroomBatch.UseUTF7Encoding)
        End Get
        Set(ByVal value As Boolean)
            If (value) Then
                SetCSSValue("TM.Verified", "1", m_oMailroomBatch.UseUTF7Encoding)
            Else
                SetCSSValue("TM.Verified", "0", m_oMailroomBatch.UseUTF7Encoding)
            End If
        End Set
    End Property

    Public Function InitGUID() As String
        ' Builds a braced upper-case GUID in the form {XXXXXXXX-XXXX-XXXX-XXXX-XXXXXXXXXXXX} and
        ' stores it through the GUID setter, so the CSS value and the cache agree.
        m_sGUID = "{" + UCase(Global.System.Guid.NewGuid.ToString) + "}"
        Me.GUID = m_sGUID
        Return m_sGUID
    End Function

    Public Property GUID() As String
        Get
            ' TM.XGUID is read only while the cache is empty, so once cached, later changes to the
            ' CSS value made outside this setter are not seen.
            If Len(m_sGUID) = 0 Then
                m_sGUID = GetCSSValue("TM.XGUID", m_oMailroomBatch.UseUTF7Encoding)
            End If
            Return m_sGUID
        End Get
        Set(ByVal Value As String)
            SetCSSValue("TM.XGUID", Value, m_oMailroomBatch.UseUTF7Encoding)
            m_sGUID = Value
        End Set
    End Property

    Public ReadOnly Property FolderMapping() As ACFolderMapping
        Get
            ' Looked up again on every access from the batch mapping, using this folder's class
            ' name.
            Return m_oMailroomBatch.BatchMapping.GetFolderMappingByFolderClassName(Me.FolderClassName)
        End Get
    End Property

    Public Function SetDisplayText(ByVal oXFolder As CscXFolder) As Boolean
        If oXFolder Is Nothing Then
            Return False
        End If
        Dim sDisplayText As String = ""
        Dim displayTextTemplate As String = String.Empty

        ' Templates are keyed by folder level as a string; for example, a level 2 folder uses the
        ' entry under "2", and with no entry an empty template is passed on.
        Dim templates As SortedList(Of String, String) = m_oMailroomBatch.BatchMapping.GetDisplayTextTemplatesPerFolder()


        If templates.ContainsKey(CType(oXFolder, ICscXFolder).Level.ToString()) Then
            displayTextTemplate = templates.Item(CType(oXFolder, ICscXFolder).Level.ToString())

        End If
        sDisplayText = HelperFunctions.GetDisplayTextForFolder(displayTextTemplate, oXFolder)
        If (Not oXFolder Is Nothing) Then
            ' Writes only when the text differs, so True means the display name actually changed.
            If CType(oXFolder, ICscXFolder).Displayname <> sDisplayText Then
                CType(oXFolder, ICscXFolder).Displayname = sDisplayText
                Return True
            End If
        End If
        Return False
    End Function

    Public Function SetDisplayText() As Boolean
        ' Uses the folder assigned through XFolder; it returns False when none is set.
        Return SetDisplayText(m_oXFolder)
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
        Me.m_InternalIndex = nFolderIndex + 1
    End Sub

    Public Overrides ReadOnly Property InternalIndex() As Integer
        Get
            Return m_InternalIndex
        End Get
    End Property

    Public Overrides Function InternalCreateDocument(ByVal oDocumentElement As DBLiteOpt.ACDataElement, ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACDocument
        Dim doc As MailroomDocument = New MailroomDocument(oDocumentElement, nInternalIndex, Me, oACBatch)
        Return doc
    End Function

    Public Overrides Function InternalCreateFolder(ByVal oFolderElement As DBLiteOpt.ACDataElement, ByVal nInternalIndex As Integer, ByVal oParentFolder As ACFolder, ByVal oACBatch As ACBatch) As ACFolder
        ' The batch given to the factory becomes the child's MailroomBatch, and the parent folder
        ' is passed on as the child's parent.
        Dim oFolder As MailroomFolder = New MailroomFolder(oFolderElement, nInternalIndex, oACBatch, oParentFolder)
        Return oFolder
    End Function


End Class
