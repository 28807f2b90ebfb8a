' Describes one conflict between two documents. Each side is kept as a bare file name plus a
' subfolder, and the conflict also holds an Id, a ConflictType and named fields. Shared helpers
' rebuild a full path from directory, subfolder and file name, and recover a subfolder from a full
' path. ReadConflict rebuilds a conflict from XML using a serializer that is cached after first
' use.
Imports System.IO

'''
''' Information about a conflict in a document set
'''
''' <summary>
''' One clash between two documents, identified on each side by file name plus subfolder. Type stays
''' ConflictType.None until set.
''' </summary>
Public Class KBConflict

    Private m_Id As String
    Private m_Type As ConflictType = ConflictType.None
    ''' <summary>
    ''' The list is created with the object and exposed only through the read-only Fields property.
    ''' Callers and the serializer therefore add items to this same instance rather than replacing
    ''' it.
    ''' </summary>
    Private m_Fields As KBConflictFieldList = New KBConflictFieldList
    Private m_FileName1 As String
    Private m_FileName2 As String
    Private m_Subfolder1 As String
    Private m_Subfolder2 As String

    ''' <summary>
    ''' Scans Fields and stops at the first field whose Name equals Fieldname. It gives the same
    ''' answer as Fields.GetField(Fieldname) IsNot Nothing.
    ''' </summary>
    Public Function FieldExists(ByVal Fieldname As String) As Boolean
        Dim F As KBConflictField
        For Each F In m_Fields
            If F.Name = Fieldname Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Property Id() As String
        Get
            Return m_Id
        End Get
        Set(ByVal Value As String)
            m_Id = Value
        End Set
    End Property

    Public Property Type() As ConflictType
        Get
            Return m_Type
        End Get
        Set(ByVal Value As ConflictType)
            m_Type = Value
        End Set
    End Property

    Public ReadOnly Property Fields() As KBConflictFieldList
        Get
            Return m_Fields
        End Get
    End Property

    Public Property FileName1() As String
        Get
            Return m_FileName1
        End Get
        Set(ByVal Value As String)
            ' Only the last path component is kept, so assigning "C:\kb\Training\Sub\a.xml" stores
            ' "a.xml". The directory part must be kept in Subfolder1 separately.
            m_FileName1 = Path.GetFileName(Value)
        End Set
    End Property

    Public Property FileName2() As String
        Get
            Return m_FileName2
        End Get
        Set(ByVal Value As String)
            m_FileName2 = Path.GetFileName(Value)
        End Set
    End Property

    Public Property Subfolder1() As String
        Get
            Return m_Subfolder1
        End Get
        Set(ByVal Value As String)
            m_Subfolder1 = Value
        End Set
    End Property

    Public Property Subfolder2() As String
        Get
            Return m_Subfolder2
        End Get
        Set(ByVal Value As String)
            m_Subfolder2 = Value
        End Set
    End Property

    Private Shared m_Serializer As System.Xml.Serialization.XmlSerializer = Nothing

    ''' <summary>
    ''' The serializer is built on the first call and reused afterwards. The reader is closed in
    ''' Finally even when Deserialize throws on XML that does not match the type.
    ''' </summary>
    Public Shared Function ReadConflict(ByVal Xml As String) As KBConflict
        If m_Serializer Is Nothing Then
            Dim Serializers() As System.Xml.Serialization.XmlSerializer = _
                System.Xml.Serialization.XmlSerializer.FromTypes(New System.Type(0) {GetType(KBConflict)})
            m_Serializer = Serializers(0)
        End If

        Dim Reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(New IO.StringReader(Xml))
        Try
            Dim NewList As KBConflict = DirectCast(m_Serializer.Deserialize(Reader), KBConflict)
            Return NewList
        Finally
            Reader.Close()
        End Try
    End Function

    ''' <summary>
    ''' An empty or Nothing subfolder is skipped. For example, ("C:\kb", "a.xml", "") gives
    ''' "C:\kb\a.xml", while ("C:\kb", "a.xml", "Sub") gives "C:\kb\Sub\a.xml".
    ''' </summary>
    Public Shared Function GetFilePath(ByVal DirectoryName As String, _
        ByVal FileName As String, ByVal Subfolder As String) As String
        Dim NewPath As String = DirectoryName
        If Not String.IsNullOrEmpty(Subfolder) Then
            NewPath = Path.Combine(NewPath, Subfolder)
        End If
        NewPath = Path.Combine(NewPath, FileName)
        Return NewPath
    End Function

    ''' <summary>
    ''' Only the directory's last segment is returned, so "C:\kb\Training\A\B\x.xml" yields "B", not
    ''' "A\B". A file directly in "C:\kb\Training" yields an empty string, which GetFilePath then
    ''' omits.
    ''' </summary>
    Public Shared Function GetSubfolder(ByVal FileName As String) As String
        Dim Subfolder As String = Path.GetDirectoryName(FileName)
        ' Remove prepending path till subfolder
        Dim Arr() As String = Subfolder.Split(Path.DirectorySeparatorChar)
        ' The last segment of the directory part is the subfolder; "Training" there marks the root.
        If Arr(Arr.Length - 1) = "Training" Then
            ' Root path, no subfolder
            Return String.Empty
        End If
        Return Arr(Arr.Length - 1)
    End Function

    ''' <summary>
    ''' Only the first side (FileName1, Subfolder1) is checked under DirectoryName. The second
    ''' side's file is not looked at.
    ''' </summary>
    Public Function FilesExists(ByVal DirectoryName As String) As Boolean
        Return File.Exists(KBConflict.GetFilePath(DirectoryName, FileName1, Subfolder1))
    End Function
End Class
