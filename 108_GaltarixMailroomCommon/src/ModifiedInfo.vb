''' <summary>
''' Records which parts of a batch have changed as five independent Boolean flags. Each Set method
''' raises one flag, only Reset or the constructor lowers them, and IsSomethingModified reports
''' whether any flag is set. Being Serializable, an instance carries all five flags when serialized.
''' </summary>
<Serializable()> _
Public Class ModifiedInfo
    Private m_bBatchStructureModified As Boolean
    Private m_bDocumentStructureModified As Boolean
    Private m_bDocumentFieldsModified As Boolean
    Private m_bDocumentClassChanged As Boolean
    Private m_bFolderFieldsModified As Boolean

    Public Sub Reset()
        m_bBatchStructureModified = False
        m_bDocumentFieldsModified = False
        m_bDocumentStructureModified = False
        m_bFolderFieldsModified = False
        m_bDocumentClassChanged = False
    End Sub

    ''' <summary>
    ''' True as soon as any one flag is set; False only when all five are cleared.
    ''' </summary>
    Public Function IsSomethingModified() As Boolean
        Return (m_bFolderFieldsModified Or m_bBatchStructureModified _
                Or m_bDocumentClassChanged Or m_bDocumentFieldsModified _
                Or m_bDocumentStructureModified)
    End Function

    Public ReadOnly Property FolderFieldsModified() As Boolean
        Get
            Return m_bFolderFieldsModified
        End Get
    End Property
    ''' <summary>
    ''' Despite its name, this raises the folder fields flag that FolderFieldsModified reads.
    ''' </summary>
    Public Sub SetFoldersModified()
        m_bFolderFieldsModified = True
    End Sub

    Public ReadOnly Property DocumentFieldsModified() As Boolean
        Get
            Return m_bDocumentFieldsModified
        End Get
    End Property
    Public Sub SetDocumentFieldsModified()
        m_bDocumentFieldsModified = True
    End Sub

    Public ReadOnly Property DocumentsStructureModified() As Boolean
        Get
            Return m_bDocumentStructureModified
        End Get
    End Property
    Public Sub SetDocumentStructureModified()
        m_bDocumentStructureModified = True
    End Sub

    Public ReadOnly Property BatchStructureModified() As Boolean
        Get
            Return m_bBatchStructureModified
        End Get
    End Property
    Public Sub SetBatchStructureModified()
        m_bBatchStructureModified = True
    End Sub

    Public ReadOnly Property DocumentClassChanged() As Boolean
        Get
            Return m_bDocumentClassChanged
        End Get
    End Property

    Public Overloads Sub SetDocumentClassChanged()
        m_bDocumentClassChanged = True
    End Sub

    Public Sub New()
        ' Starts with every flag cleared, the same state Reset produces.
        MyClass.New(False, False, False, False, False)
    End Sub

    ''' <summary>
    ''' The arguments are ordered differently from the fields: the second sets FolderFieldsModified
    ''' and the fourth sets DocumentFieldsModified, so positional callers must follow this
    ''' signature.
    ''' </summary>
    Public Sub New(ByVal bBatchStructureModified As Boolean, ByVal bFoldersModified As Boolean, ByVal bDocumentStructureModified As Boolean, ByVal bDocumentsModified As Boolean, ByVal bDocumentsClassChanged As Boolean)
        m_bBatchStructureModified = bBatchStructureModified
        m_bDocumentFieldsModified = bDocumentsModified
        m_bDocumentStructureModified = bDocumentStructureModified
        m_bFolderFieldsModified = bFoldersModified
        m_bDocumentClassChanged = bDocumentsClassChanged
    End Sub
End Class
