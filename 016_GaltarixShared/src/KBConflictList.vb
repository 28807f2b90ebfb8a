' Holds a set of conflicts and converts it to and from XML files or strings. The four save and
' load methods share one serializer, created by whichever of them runs first. MoveFile keeps a
' conflict file in step when a document moves: it loads the list, rewrites the sides that named
' the old location, and saves the list back.
Imports System.IO

'''
''' List of conflicts
'''
Public Class KBConflictList
    Inherits List(Of KBConflict)

    ''' <summary>
    ''' Return the conflict with the given id
    ''' </summary>
    Public Function GetConflict(ByVal Id As String) As KBConflict
        ' Returns the first match or Nothing. Duplicate Ids are not prevented, so any later
        ' duplicates cannot be reached here.
        Dim Item As KBConflict
        For Each Item In Me
            If Item.Id = Id Then
                Return Item
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' This is separate from KBConflict's cached serializer because it is built for the list type.
    ''' </summary>
    Private Shared m_Serializer As System.Xml.Serialization.XmlSerializer = Nothing

    Sub Save(ByVal Path As String)
        If m_Serializer Is Nothing Then
            Dim Serializers() As System.Xml.Serialization.XmlSerializer = _
                System.Xml.Serialization.XmlSerializer.FromTypes(New System.Type(0) {GetType(KBConflictList)})
            m_Serializer = Serializers(0)
        End If

        Dim Writer As System.IO.TextWriter = New System.IO.StreamWriter(Path)
        m_Serializer.Serialize(Writer, Me)
        Writer.Close()
    End Sub

    ''' <summary>
    ''' The XML comes back through the ByRef argument, replacing whatever Dest held before.
    ''' </summary>
    Public Sub SaveToString(ByRef Dest As String)
        If m_Serializer Is Nothing Then
            Dim Serializers() As System.Xml.Serialization.XmlSerializer = _
                System.Xml.Serialization.XmlSerializer.FromTypes(New System.Type(0) {GetType(KBConflictList)})
            m_Serializer = Serializers(0)
        End If

        Dim Writer As System.IO.StringWriter = New System.IO.StringWriter()
        m_Serializer.Serialize(Writer, Me)
        Dest = Writer.ToString()
        Writer.Close()
    End Sub

    Public Shared Function Load(ByVal Path As String) As KBConflictList
        If m_Serializer Is Nothing Then
            Dim Serializers() As System.Xml.Serialization.XmlSerializer = _
                System.Xml.Serialization.XmlSerializer.FromTypes(New System.Type(0) {GetType(KBConflictList)})
            m_Serializer = Serializers(0)
        End If

        Dim Reader As System.IO.TextReader = New System.IO.StreamReader(Path)
        Dim NewList As KBConflictList = Nothing
        ' Closing in Finally releases the file even when Deserialize throws. In that case the
        ' exception propagates to the caller.
        Try
            NewList = DirectCast(m_Serializer.Deserialize(Reader), KBConflictList)
        Finally
            Reader.Close()
            Reader.Dispose()
        End Try
        Return NewList
    End Function

    Public Shared Function LoadFromString(ByVal XmlString As String) As KBConflictList
        If m_Serializer Is Nothing Then
            Dim Serializers() As System.Xml.Serialization.XmlSerializer = _
                System.Xml.Serialization.XmlSerializer.FromTypes(New System.Type(0) {GetType(KBConflictList)})
            m_Serializer = Serializers(0)
        End If

        Dim Reader As System.IO.TextReader = New System.IO.StringReader(XmlString)
        Dim NewList As KBConflictList = DirectCast(m_Serializer.Deserialize(Reader), KBConflictList)
        Reader.Close()
        Reader.Dispose()
        Return NewList
    End Function

    Public Shared Sub MoveFile(ByVal OldPath As String, ByVal NewPath As String)
        ' If file moved and conflict file exists, then update it
        Dim NewConflictPath As String = System.IO.Path.ChangeExtension(NewPath, "conflict.xml")
        If System.IO.File.Exists(NewConflictPath) Then
            Dim FileName As String = Path.GetFileName(OldPath)
            Dim List As KBConflictList = Load(NewConflictPath)
            Dim Conflict As KBConflict
            For Each Conflict In List
                ' Matching uses the old bare name and old subfolder, so OldPath
                ' "...\Training\A\x.xml" matches FileName1 "x.xml" with Subfolder1 "A". Assigning
                ' the full NewPath works because the setter keeps only "y.xml".
                If Conflict.FileName1 = FileName AndAlso _
                   Conflict.Subfolder1 = KBConflict.GetSubfolder(OldPath) Then
                    Conflict.FileName1 = NewPath
                    Conflict.Subfolder1 = KBConflict.GetSubfolder(NewPath)
                End If
                ' Each side is tested separately, so a conflict whose two sides both named the old
                ' file gets both rewritten.
                If Conflict.FileName2 = FileName AndAlso _
                   Conflict.Subfolder2 = KBConflict.GetSubfolder(OldPath) Then
                    Conflict.FileName2 = NewPath
                    Conflict.Subfolder2 = KBConflict.GetSubfolder(NewPath)
                End If
            Next
            List.Save(NewConflictPath)
        End If
    End Sub

    ''' <summary>
    ''' An empty list returns True. Otherwise the check stops at the first conflict whose first-side
    ''' file is missing.
    ''' </summary>
    Public Function FilesExists(ByVal DirectoryName As String) As Boolean
        For Each Conflict As KBConflict In Me
            If Not Conflict.FilesExists(DirectoryName) Then
                Return False
            End If
        Next
        Return True
    End Function

End Class
