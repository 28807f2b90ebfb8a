' Gives typed access to a batch's setup data: the batch class and its custom storage strings,
' folder classes, document classes and form types, plus per-module note names read from an XML
' file under the capture server path. ACSetup is built from a Batch and fetches only the setup
' element at first. It builds element collections and wrapper lists lazily on first use and caches
' them. ACNotes parses its file once in the constructor into a list keyed by module name, and
' ACSetup creates it on demand. Dispose on ACSetup releases the COM element objects it holds and
' disposes the folder, document and batch class wrappers it created.
Imports DBLiteOpt
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Shared
Imports System
Imports System.IO
''' <summary>
''' Reads the name, field type name and optional table name from one index field definition element
''' once, in the constructor.
''' </summary>
Public Class ACIndexFieldDefinition
    Private ReadOnly _name As String
    Private ReadOnly _fieldTypeName As String
    ''' <summary>
    ''' Defaults to empty so IsTableColumn returns False when the element carries no TableName
    ''' attribute.
    ''' </summary>
    Private ReadOnly _tableName As String = ""

    Public Sub New(ByVal oDataElement As ACDataElement)
        _name = oDataElement.Attributes.Item(ATTRIBVAL_NAME)
        _fieldTypeName = oDataElement.Attributes.Item(ATTRIBVAL_FIELDTYPENAME)
        ' IndexOf gives a negative result when the attribute is absent, and then the empty default
        ' is kept.
        If (oDataElement.Attributes.IndexOf(ATTRIBVAL_TABLENAME) >= 0) Then
            _tableName = oDataElement.Attributes.Item(ATTRIBVAL_TABLENAME)
        End If
        BatchLogger.LogDebug("ACIndexFieldDefinition", "CTOR", $"Name: {_name};FieldTypeName: {_fieldTypeName};TableName: {_tableName}")
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _name
        End Get
    End Property
    Public ReadOnly Property FieldTypeName As String
        Get
            Return _fieldTypeName
        End Get
    End Property
    Public ReadOnly Property TableName As String
        Get
            Return _tableName
        End Get
    End Property
 

    ''' <summary>
    ''' Len returns 0 for both Nothing and an empty string, so the field counts as a table column
    ''' only when a non-empty TableName value was read.
    ''' </summary>
    Public Function IsTableColumn() As Boolean
        Return (Len(_tableName) > 0)
    End Function

    ''' <summary>
    ''' These are the attribute names the constructor reads; XML_NAME and XML_COLLECTION give the
    ''' element and collection tag names for this definition type.
    ''' </summary>
    Public Const ATTRIBVAL_NAME As String = "Name"
    Public Const ATTRIBVAL_FIELDTYPENAME As String = "FieldTypeName"
    Public Const ATTRIBVAL_TABLENAME As String = "TableName"
    Public Const XML_NAME As String = "IndexFieldDefinition"
    Public Const XML_COLLECTION As String = "IndexFieldDefinitions"
End Class

#Region " ACNotes "
''' -----------------------------------------------------------------------------
''' Project	 : Configuration
''' Class	 : ACNotes
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Helper class to Notes elements
''' </summary>
''' -----------------------------------------------------------------------------
Public Class ACNotes
    ''' <summary>
    ''' Combined in the constructor as server path, "\Config\", then this file name; for example,
    ''' "D:\Srv" yields "D:\Srv\Config\ACNotes.xml".
    ''' </summary>
    Private Const ACNOTES_XML As String = "ACNotes.xml"
    Private Const AC_NOTES_FOLDER As String = "Config"

    Private m_sConfigFilename As String
    Private m_sConfigPath As String
    ''' <summary>
    ''' Set to True only when the parsed file contains at least one Modules element; it stays False
    ''' when the file is missing or any exception occurs while loading.
    ''' </summary>
    Private m_bNotesDefAvailable As Boolean = False
    ''' <summary>
    ''' Maps a Module element's Name attribute to the Note names found under that module, in
    ''' document order.
    ''' </summary>
    Private m_NotesCols As New DiagnosticSortedList(Of String, List(Of String))
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     ACNotes Constructor
    ''' </summary>
    ''' <param name="sServerPath">Capture server path</param>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal sServerPath As String)
        Dim oRootElement As Xml.XmlElement
        Dim oXMLDoc As New Xml.XmlDocument
        Dim oList As Xml.XmlNodeList

        m_sConfigPath = sServerPath + "\" + AC_NOTES_FOLDER
        m_sConfigFilename = m_sConfigPath + "\" + ACNOTES_XML

        BatchLogger.LogDebug("ACNotes", "CTOR", $"Configuration FileName: {m_sConfigFilename}")

        ' A missing file is not an error: the object keeps an empty map and
        ' NotesDefinitionAvailable stays False.
        If File.Exists(m_sConfigFilename) = False Then
            Exit Sub
        End If

        Try
            BatchLogger.LogDebug("ACNotes", "CTOR", $"Loading Configuration file: {m_sConfigFilename}")
            oXMLDoc.Load(m_sConfigFilename)
            oRootElement = oXMLDoc.DocumentElement
            'Get Modules Node 
            oList = oRootElement.GetElementsByTagName("Modules")
            ' GetElementsByTagName matches Modules elements at any depth under the root, not only
            ' direct children.
            If oList.Count > 0 Then
                m_bNotesDefAvailable = True
                Dim oNode As Xml.XmlNode
                Dim oModArr As Xml.XmlNodeList
                Dim i, j, k, l, m As Integer
                Dim oAttrColl As Xml.XmlAttributeCollection
                Dim oModIdAttr As Xml.XmlNode
                Dim sModId As String
                ' Walks Modules, then Module children with a Name attribute, then each child group
                ' of the module, then its Note children. All note names for one module go into a
                ' single flat list. Other node names and nameless Modules or Notes are skipped.
                For i = 0 To oList.Count - 1
                    oNode = oList.Item(i)
                    oModArr = oNode.ChildNodes
                    Dim oMod, oColGroup As Xml.XmlNode
                    For j = 0 To oModArr.Count - 1
                        oMod = oModArr.Item(j)
                        If oMod.Name = "Module" Then
                            oAttrColl = oMod.Attributes
                            oModIdAttr = oAttrColl.GetNamedItem("Name")
                            If oModIdAttr IsNot Nothing Then
                                sModId = oModIdAttr.Value
                                Dim oColGroupArray As Xml.XmlNodeList
                                Dim oNotesAttribCol As Xml.XmlAttributeCollection
                                Dim oNode1 As Xml.XmlNode
                                Dim NotesList As New List(Of String)
                                For k = 0 To oMod.ChildNodes.Count - 1
                                    oColGroupArray = oMod.ChildNodes
                                    ' This inner loop runs exactly once, with l equal to k, so
                                    ' oColGroup is the module's k-th child node.
                                    For l = k To k
                                        oColGroup = oColGroupArray.Item(l)
                                        For m = 0 To oColGroup.ChildNodes.Count - 1
                                            oNode1 = oColGroup.ChildNodes(m)
                                            If oNode1.Name = "Note" Then
                                                oNotesAttribCol = oNode1.Attributes
                                                Dim Note = oNotesAttribCol.GetNamedItem("Name")
                                                If Note IsNot Nothing Then
                                                    NotesList.Add(Note.Value)
                                                End If
                                            End If
                                        Next m
                                    Next l
                                Next k
                                ' The module is added even when no notes were found, giving an
                                ' empty list for that key.
                                m_NotesCols.Add(sModId, NotesList)
                            End If
                        End If
                    Next j
                Next i
            Else
                m_bNotesDefAvailable = False
            End If

        Catch ex As Exception
            m_bNotesDefAvailable = False
        End Try
        BatchLogger.LogDebug("ACNotes", "CTOR", $"Notes Defination Available: {m_bNotesDefAvailable}")
    End Sub

    Public ReadOnly Property NotesDefinitionAvailable() As Boolean
        Get
            Return m_bNotesDefAvailable
        End Get
    End Property

    Public ReadOnly Property ConfigFilename() As String
        Get
            Return m_sConfigFilename
        End Get
    End Property

    Public ReadOnly Property ConfigPath() As String
        Get
            Return m_sConfigPath
        End Get
    End Property

    ''' <summary>
    ''' Returns the notes listed under the module named "All" followed by the requested module's own
    ''' notes. For example, All=[Blurred] and Scan=[Torn] give [Blurred, Torn] for "Scan". The
    ''' result is Nothing when no definitions are available or when the combined list is empty, so
    ''' callers must test for Nothing rather than for zero Count.
    ''' </summary>
    Public Function GetNotesByModuleId(ByVal sModuleId As String) As List(Of String)
        Dim Notes As List(Of String) = Nothing
        If m_bNotesDefAvailable Then
            Notes = New List(Of String)
            If m_NotesCols.ContainsKey("All") Then
                Notes.AddRange(m_NotesCols.Item("All"))
            End If
            If m_NotesCols.ContainsKey(sModuleId) Then
                Notes.AddRange(m_NotesCols.Item(sModuleId))
            End If
            If Notes.Count = 0 Then
                Notes = Nothing
            End If
        End If
        Return Notes
    End Function

End Class
#End Region


''' <summary>
''' Owns the setup element tree for one batch. Lookups build element collections and wrapper lists
''' only when they are first needed and then reuse them until Dispose.
''' </summary>
Public Class ACSetup
    Implements IDisposable

    Private _setupElement As ACDataElement
    Private _recognitionProfilesCollection As ACDataElementCollection
    Private _docClassesCollection As ACDataElementCollection
    Private _docClasses As List(Of ACDocClass)
    Private _batchClassElement As ACDataElement
    Private _batchClass As ACBatchClass
    Private _batch As ACDB.Batch
    Private _folderClassesCollection As ACDataElementCollection
    Private _folderClasses As List(Of ACFolderClass)
    Private _formTypes As List(Of ACFormType)
    ''' <summary>
    ''' Created on first read of ACConfig and reused after that.
    ''' </summary>
    Private _captureXMLConfiguration As ACConfig    ' Hold the capture xml configuration
    ''' <summary>
    ''' Created on first read of ACNotes, so the notes file is parsed at most once per ACSetup.
    ''' </summary>
    Private _rejectionNotes As ACNotes
    Private _disposed As Boolean = False
    ''' <summary> Initializes a new instance of the ACSetup class. </summary>
    ''' <param name="oBatch"></param>
    Public Sub New(ByVal oBatch As ACDB.Batch)
        BatchLogger.LogDebug("ACSetup", "CTOR", $"Initializing ACSetup")

        _recognitionProfilesCollection = Nothing

        _batch = oBatch
        ' Only the setup element is fetched here; batch class, folder class and document class
        ' data are located later from this element.
        _setupElement = _batch.ExtractSetupACDataElement(0)
    End Sub


    ''' <summary>
    '''     Dispose object
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The shared Dispose routine does the releasing, and _disposed turns any later call into a
        ' no-op.
        Dispose(True)
        ' Take this object off the finalization queue
        ' and prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    '''     Dispose object
    ''' </summary>
    ''' <param name="disposing">Cleanup is happening</param>
    Private Sub Dispose(ByVal disposing As Boolean)
        ' The same release steps run whatever value disposing has; only the _disposed flag guards
        ' against doing them twice.
        BatchLogger.LogDebug("ACSetup", "Dispose", "Disposing object", MethodStartEnd.MethodStart)

        ' Executed if the object has not been disposed already
        If Not _disposed Then
            If _setupElement IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(_setupElement)
                _setupElement = Nothing
            End If
            If _recognitionProfilesCollection IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(_recognitionProfilesCollection)
                _recognitionProfilesCollection = Nothing
            End If
            If _docClassesCollection IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(_docClassesCollection)
                _docClassesCollection = Nothing
            End If
            If _docClasses IsNot Nothing Then
                ' Child wrappers are disposed before the list is cleared, so each ACDocClass this
                ' object created gets its own cleanup.
                For Each docClass As ACDocClass In _docClasses
                    docClass.Dispose()
                Next
                _docClasses.Clear()
                _docClasses = Nothing
            End If
            If _batchClassElement IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(_batchClassElement)
                _batchClassElement = Nothing
            End If
            If _batchClass IsNot Nothing Then
                Call _batchClass.Dispose()
            End If

            If _batch IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(_batch)
                _batch = Nothing
            End If

            If _folderClassesCollection IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(_folderClassesCollection)
                _folderClassesCollection = Nothing
            End If

            If _folderClasses IsNot Nothing Then
                For Each folderClass As ACFolderClass In _folderClasses
                    folderClass.Dispose()
                Next
                _folderClasses.Clear()
                _folderClasses = Nothing
            End If

            ' Note disposing has been done.
            _disposed = True
        End If
        BatchLogger.LogDebug("ACSetup", "Dispose", "Disposing object", MethodStartEnd.MethodEnd)
    End Sub


    Public ReadOnly Property SetupElement() As ACDataElement
        Get
            Return _setupElement
        End Get
    End Property

    ''' <summary>
    ''' Both lazy properties take the server path from AscentInfo at first access; later changes to
    ''' that path do not affect an instance that is already created.
    ''' </summary>
    Public ReadOnly Property ACConfig() As ACConfig
        Get
            If _captureXMLConfiguration Is Nothing Then
                _captureXMLConfiguration = New ACConfig(AscentInfo.ServerPath)
            End If
            Return _captureXMLConfiguration
        End Get
    End Property

    Public ReadOnly Property ACNotes() As ACNotes
        Get
            If _rejectionNotes Is Nothing Then
                _rejectionNotes = New ACNotes(AscentInfo.ServerPath)
            End If
            Return _rejectionNotes
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing until LoadBatchClass finds a matching batch class, and within this class only
    ''' GetBatchClassCSSValue triggers that search.
    ''' </summary>
    Public ReadOnly Property ACBatchClass() As ACBatchClass
        Get
            Return _batchClass
        End Get
    End Property

    ''' <summary>
    ''' Returns the BatchClass children of the setup's BatchClasses element.
    ''' </summary>
    Private Function GetBatchClasses() As ACDataElementCollection
        Dim batchClassesElement As ACDataElement = _setupElement.FindChildElementByName("BatchClasses")
        Return batchClassesElement.FindChildElementsByName("BatchClass")
    End Function

    Private Sub LoadBatchClass()
        BatchLogger.LogDebug("ACSetup", "LoadBatchClass", "Loading batch class", MethodStartEnd.MethodStart)

        ' Find the batch class element in the batch and save it.

        If _batchClassElement Is Nothing Then
            Dim batchClass As ACDataElement
            Dim batchClassesCollection As ACDataElementCollection = GetBatchClasses()

            Dim found As Boolean = False
            ' Raised outside any handler here, so GetBatchClassCSSValue passes it on to its caller
            ' instead of returning an empty string.
            If batchClassesCollection Is Nothing Then Throw New Exception("No BatchClasses")

            ' The element collections are indexed from 1 to Count, unlike the 0-based List fields.
            For i As UInt32 = 1 To batchClassesCollection.Count
                batchClass = batchClassesCollection.Item(i)
                Dim batchClassName As String = batchClass.Attributes.Item("Name")
                ' Matches the batch class element whose Name attribute equals the batch's
                ' BatchClassName; the first match wins.
                If batchClassName = _batch.BatchClassName Then
                    found = True
                    _batchClassElement = batchClass
                    Exit For
                End If
            Next
            If found Then
                _batchClass = New ACBatchClass(_batchClassElement)
            End If
        End If
        BatchLogger.LogDebug("ACSetup", "LoadBatchClass", "Loading batch class", MethodStartEnd.MethodEnd)
    End Sub

    ''' <summary>
    ''' Looks up a batch class custom storage string by its Name attribute and returns its Value,
    ''' decoding it with UTF-7 when GetUseUTF7Encoding says so. An empty string comes back when no
    ''' batch class matched, no entry has that name, or the lookup throws. A batch with no
    ''' BatchClasses collection makes LoadBatchClass throw before the Try.
    ''' </summary>
    Public Function GetBatchClassCSSValue(ByVal cssName As String) As String
        Call LoadBatchClass()
        Dim value As String = Nothing
        Try
            If _batchClassElement IsNot Nothing Then
                Dim customStoragesElement As ACDataElement = _batchClassElement.FindChildElementByName("BatchClassCustomStorageStrings")
                Dim customStoragesCollection As ACDataElementCollection = customStoragesElement.FindChildElementsByName("BatchClassCustomStorageString")
                For i As UInt32 = 1 To customStoragesCollection.Count
                    Dim cssElement As ACDataElement = customStoragesCollection.Item(i)
                    Dim attribValue As String = cssElement.Attributes.Item("Name")
                    If attribValue = cssName Then
                        value = cssElement.Attributes.Item("Value")
                        If GetUseUTF7Encoding() Then value = DoUTF7Decoding(value)
                        Return value
                    End If
                Next
                Return String.Empty
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Looked up on first access and cached; InitializeFolderClasses and FolderClassesCount both go
    ''' through it.
    ''' </summary>
    Public ReadOnly Property FolderClasses() As ACDataElementCollection
        Get
            If _folderClassesCollection Is Nothing Then
                Dim foldersElement As ACDataElement = _setupElement.FindChildElementByName("FolderClasses")
                _folderClassesCollection = foldersElement.FindChildElementsByName("FolderClass")
            End If
            Return _folderClassesCollection
        End Get
    End Property

    Private Sub InitializeFolderClasses()
        BatchLogger.LogDebug("ACSetup", "InitializeFolderClasses", $"Initializing Folder Classes."
                             )
        _folderClasses = New List(Of ACFolderClass)
        ' When the collection is Nothing, the wrapper list stays empty, so name lookups return
        ' Nothing.
        If FolderClasses Is Nothing Then Exit Sub

        ' Wrappers are added in collection order, so collection item i becomes list entry i - 1.
        For i = 1 To FolderClasses.Count
            Dim folderClassElement As ACDataElement = FolderClasses.Item(i)
            Dim folderClass As New ACFolderClass(folderClassElement)
            _folderClasses.Add(folderClass)
        Next
    End Sub

    ''' <summary>
    ''' Builds the folder class wrappers on first call and returns the first one with the given
    ''' name, or Nothing.
    ''' </summary>
    Public Function GetACFolderClassByName(ByVal sFolderClassName As String) As ACFolderClass
        If _folderClasses Is Nothing Then Call InitializeFolderClasses()
        For i As Int32 = 0 To _folderClasses.Count - 1
            Dim oACFolderClass As ACFolderClass = _folderClasses.Item(i)
            If oACFolderClass.Name = sFolderClassName Then Return oACFolderClass
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' The index is 1-based, so 1 returns the first folder class; values above the count or below
    ''' zero return Nothing.
    ''' </summary>
    Public Function GetACFolderClassByIndex(ByVal folderClassIndex As Integer) As ACFolderClass
        If _folderClasses Is Nothing Then Call InitializeFolderClasses()
        If (folderClassIndex > _folderClasses.Count) Or (folderClassIndex < 0) Then
            Return Nothing
        End If
        Return _folderClasses.Item(folderClassIndex - 1)
    End Function

    ''' <summary>
    ''' Counts the raw folder class elements without creating any wrappers.
    ''' </summary>
    Public ReadOnly Property FolderClassesCount() As Integer
        Get
            If FolderClasses Is Nothing Then
                Return 0
            End If
            Return FolderClasses.Count
        End Get
    End Property


    ''' <summary> Get the number of document classes. </summary>
    Public Function GetACDocClassCount() As Integer
        ' The count comes from the element collection that InitializeDocClasses filled through
        ' DocClasses, so it matches the number of wrappers.
        If _docClasses Is Nothing Then
            Call InitializeDocClasses()
        End If
        Return _docClassesCollection.Count
    End Function

    ''' <summary> Get the document class at the specified position. </summary>
    ''' <param name="docClassIndex"> </param>
    Public Function GetACDocClassByIndex(ByVal docClassIndex As Integer) As ACDocClass
        If _docClasses Is Nothing Then
            Call InitializeDocClasses()
        End If
        If (docClassIndex > _docClasses.Count) Or (docClassIndex < 0) Then
            Return Nothing
        End If
        Return _docClasses.Item(docClassIndex - 1)
    End Function

    Private Sub InitializeDocClasses()
        BatchLogger.LogDebug("ACSetup", "InitializeDocClasses", $"Initializing Document Classes."
                             )
        _docClasses = New List(Of ACDocClass)
        For i = 1 To DocClasses.Count
            Dim docClassElement As ACDataElement = DocClasses.Item(i)
            ' Each document class wrapper receives this ACSetup as a constructor argument along
            ' with its element.
            Dim docClass As New ACDocClass(docClassElement, Me)
            _docClasses.Add(docClass)
        Next
    End Sub

    ''' <summary>
    ''' Returns the first document class wrapper whose Name equals the argument, or Nothing when
    ''' none does.
    ''' </summary>
    Public Function GetACDocClassByName(ByVal sDocClassName As String) As ACDocClass
        If _docClasses Is Nothing Then Call InitializeDocClasses()
        For i As Int32 = 0 To _docClasses.Count - 1
            Dim oACDocClass As ACDocClass = _docClasses.Item(i)
            If oACDocClass.Name = sDocClassName Then Return oACDocClass
        Next
        Return Nothing
    End Function

    Public ReadOnly Property DocClasses() As ACDataElementCollection
        Get
            If _docClassesCollection Is Nothing Then
                Dim documentClassesElement As ACDataElement = _setupElement.FindChildElementByName("DocumentClasses")
                _docClassesCollection = documentClassesElement.FindChildElementsByName("DocumentClass")
            End If
            Return _docClassesCollection
        End Get
    End Property


    ''' <summary>
    ''' This property checks the element collection, not the wrapper list, so if DocClasses was read
    ''' first it returns the count without building wrappers.
    ''' </summary>
    Public ReadOnly Property DocClassesCount() As Integer
        Get
            If _docClassesCollection Is Nothing Then
                Call InitializeDocClasses()
            End If
            Return _docClassesCollection.Count
        End Get
    End Property

    ''' <summary> Returns all the document class' form types. </summary>
    Public Function GetACFormTypes() As List(Of ACFormType)
        ' Built once by appending each document class's form types in index order, then cached;
        ' later calls return the same list object.
        If _formTypes Is Nothing Then
            _formTypes = New List(Of ACFormType)
            For i As Integer = 1 To GetACDocClassCount()
                Dim docClass As ACDocClass = GetACDocClassByIndex(i)
                Dim formTypes As List(Of ACFormType) = docClass.GetACFormTypes()

                For j As Integer = 0 To formTypes.Count - 1
                    _formTypes.Add(formTypes.Item(j))
                Next
            Next
        End If

        Return _formTypes
    End Function

    ''' <summary> Finds the form type's data element. </summary>
    ''' <param name="name"></param>
    Public Function GetFormTypeByName(ByVal name As String) As ACDataElement
        ' The found flag is needed because formType still holds the last element examined when the
        ' loops end without a match.
        Dim found As Boolean = False
        Dim formType As ACDataElement = Nothing

        ' Searches the raw elements rather than the wrappers, through the document classes in
        ' order, and returns the first form type whose Name matches.
        For i As Integer = 1 To DocClasses.Count
            Dim docClass As ACDataElement = DocClasses.Item(i)
            Dim formTypes As ACDataElementCollection = GetFormTypes(docClass)

            For j As Integer = 1 To formTypes.Count
                formType = formTypes.Item(j)
                If formType("Name") = name Then
                    found = True
                    Exit For
                End If
            Next
            If found Then Exit For
        Next
        If found Then
            Return formType
        Else
            Return Nothing
        End If
    End Function

    ''' <summary> Gets the form types collection. </summary>
    ''' <param name="oDocClass"></param>
    Public Function GetFormTypes(ByRef oDocClass As ACDataElement) As ACDataElementCollection
        ' Returns the FormType children of the given document class's FormTypes element.
        Dim oFormTypesElement As ACDataElement = oDocClass.FindChildElementByName("FormTypes")
        Return oFormTypesElement.FindChildElementsByName("FormType")
    End Function

    ''' <summary>
    ''' Returns the Name of the document class that contains the first form type with the given
    ''' name, or an empty string when none matches.
    ''' </summary>
    Public Function GetDocClassName(ByVal formTypeName As String) As String
        Dim found As Boolean = False, oDocClass As ACDataElement = Nothing

        For i As Integer = 1 To DocClasses.Count
            oDocClass = DocClasses.Item(i)
            Dim formTypes As ACDataElementCollection = GetFormTypes(oDocClass)

            For j As Integer = 1 To formTypes.Count
                Dim formType As ACDataElement = formTypes.Item(j)
                If formType("Name") = formTypeName Then
                    found = True
                    Exit For
                End If
            Next
            If found Then Exit For
        Next
        ' oDocClass is still the class where the inner loop stopped, which is why the result is
        ' read only when found is True.
        If found Then Return oDocClass("Name")
        Return String.Empty

    End Function
End Class
