' Stores online-learning sample documents in a document set on disk, split into a generic subset
' and a specific subset, and reads them back as TrainDoc records. Create, which Open also calls,
' must run first: it creates or loads the set, makes sure the specific subset exists, caches both
' subsets and builds the import options. The two export methods rename the XDocument after its
' cleaned group value and add it to the parent set. They reference it from one subset and tag it
' with key/value metadata under the COL_ keys, which GetTrainDocs parses back. Close saves and
' releases the set.
Imports System.IO
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation
Imports Galtarix.Transformation.Interfaces
Imports System.Globalization

Namespace Galtarix.Mailroom.NewSamples
    Public Class NewSamplesDocSet
        Implements INewSamplesDatabase

        ''' <summary>
        ''' Key names under which AddOnlineTrainingInfoToDocument writes each sample's metadata into
        ''' the document's KeyValuePairs and GetTrainDocs reads it back; renaming one leaves values
        ''' already stored under the old key unread.
        ''' </summary>
        Public Const COL_TRAINED As String = "Trained"
        Public Const COL_BATCHCLASSNAME As String = "BatchClassName"
        Public Const COL_BATCHNAME As String = "BatchName"
        Public Const COL_NTUSERNAME As String = "NTUsername"
        Public Const COL_NTSTATION As String = "NTStation"
        Public Const COL_TRAINEXTRACTION As String = "TrainExtraction"
        Public Const COL_TRAINCLASSIFICATION As String = "TrainClassification"
        Public Const COL_TRAINSPECIFIC As String = "TrainSpecific"
        Public Const COL_TRAINCOMMENT As String = "Comment"
        Public Const COL_GROUPVAL As String = "GroupValue"
        Public Const COL_INSERTDATE As String = "InsertDate"
        public Const COL_PAGECOUNT As String = "PageCount"

        ''' <summary>
        ''' SUBSET_GENERIC is the subset named when a new document set is created, and Create adds
        ''' SUBSET_SPECIFIC when it is absent; both names also serve as destination directory names
        ''' in the import options.
        ''' </summary>
        Public Const SUBSET_GENERIC As String = "GenericSamples"
        Public Const SUBSET_SPECIFIC As String = "SpecificSamples"

        ''' <summary>
        ''' Nothing until Create runs and again after Close or Clear; Create or Open must run before
        ''' the export and read methods, which use the set or the cached subsets directly.
        ''' </summary>
        Private _docSet As DocumentSet
        ''' <summary>
        ''' Cached by Create from _docSet; Close and Clear do not reset these two fields.
        ''' </summary>
        Private _genericSubSet As IDocumentSubSet
        Private _specificSubSet As IDocumentSubSet
        ''' <summary>
        ''' Full path of the backend file inside the document set folder; set at the end of a
        ''' successful Create, emptied by Close and Clear, and split by DBFilePath.
        ''' </summary>
        Private _dbFilename As String
        Private _msgBoxTitle As String = String.Empty
        Private _importOptionsForSpecific As ImportOptions
        Private _importOptionsForGeneric As ImportOptions

        Public ReadOnly Property DocSet() As DocumentSet
            Get
                Return _docSet
            End Get
        End Property

        Public ReadOnly Property ImportOptionsForSpecific() As ImportOptions
            Get
                Return _importOptionsForSpecific
            End Get
        End Property

        Public ReadOnly Property ImportOptionsForGeneric() As ImportOptions
            Get
                Return _importOptionsForGeneric
            End Get
        End Property

        Public ReadOnly Property GenericSubSet() As IDocumentSubSet
            Get
                Return _genericSubSet
            End Get
        End Property

        Public ReadOnly Property SpecificSubSet() As IDocumentSubSet
            Get
                Return _specificSubSet
            End Get
        End Property

        Public ReadOnly Property DataSet() As IDocumentSet
            Get
                Return _docSet
            End Get
        End Property

        ''' <summary>
        ''' Adds a sample to the generic pool. The file name is first rewritten from the group
        ''' value, and the document is added to the whole set with an empty class name and a False
        ''' flag. It is then referenced from the generic subset, where GetTrainDocs enumerates it,
        ''' and tagged with the training flags taken from ollData.
        ''' </summary>
        Public Sub ExportNewSample( _
            ByVal xDoc As CscXDocument, _
            ByVal groupValue As String, _
            ByVal nsPath As String, _
            ByVal batchClassname As String, _
            ByVal batchName As String, _
            ByVal ollData As OnlineLearningInfo) _
            Implements INewSamplesDatabase.ExportNewSample

            ' Runs before Add so the document enters the set under its group-value name.
            xDoc.FileName = GetNewFileNameBasedOnGroupValue(xDoc, groupValue)

            ' transformation structure is different here (close code)
            ' In transformation in this case we will use the 'move' function of the document object
            Dim newDoc As Galtarix.Transformation.Interfaces.IDocument = GenericSubSet.ParentDocumentSet.Add(xDoc, "", False)
            GenericSubSet.AddReference(newDoc)
            AddOnlineTrainingInfoToDocument(newDoc, False, batchClassname, batchName, groupValue, ollData)
        End Sub

        ''' <summary>
        ''' Same sequence as ExportNewSample, but the document is added with its target class name
        ''' and a True flag and referenced from the specific subset; its training flags are stored
        ''' as False whatever ollData holds.
        ''' </summary>
        Public Sub ExportSpecificSample( _
            ByVal xDoc As CscXDocument, _
            ByVal groupValue As String, _
            ByVal nsPath As String, _
            ByVal className As String, _
            ByVal batchClassname As String, _
            ByVal batchName As String, _
            ByVal ollData As OnlineLearningInfo) _
            Implements INewSamplesDatabase.ExportSpecificSample

            xDoc.FileName = GetNewFileNameBasedOnGroupValue(xDoc, groupValue)

            ' transformation structure is different here (close code)
            ' In transformation this would bee added to the "Generic Pool"
            ' In our case we neew to add the Xdoc to the specific SubSet and give the target class
            ' In transformation in this case we will use the 'move' function of the document object
            Dim newDoc As Galtarix.Transformation.Interfaces.IDocument = SpecificSubSet.ParentDocumentSet.Add(xDoc, className, True)
            SpecificSubSet.AddReference(newDoc)
            AddOnlineTrainingInfoToDocument(newDoc, True, batchClassname, batchName, groupValue, ollData)
        End Sub

        ''' <summary>
        ''' Writes the sample's metadata as string pairs; values that are empty or whitespace are
        ''' skipped, so those keys stay unset. Trained always starts as False. ollData is read for
        ''' station and user on both paths, so it must not be Nothing even for specific samples.
        ''' </summary>
        Private Sub AddOnlineTrainingInfoToDocument(ByVal newDoc As IDocument, _
                                                    ByVal specific As Boolean, _
                                                    ByVal batchClassName As String, _
                                                    ByVal batchName As String, _
                                                    ByVal groupValue As String, _
                                                    ByVal ollData As OnlineLearningInfo)
            ' Booleans are written with the invariant culture as "True" or "False", the form CBool
            ' in GetTrainDocs parses back.
            AddKeyValuePairIfNotEmpty(newDoc, COL_TRAINED, False.ToString(CultureInfo.InvariantCulture))
            AddKeyValuePairIfNotEmpty(newDoc, COL_BATCHCLASSNAME, batchClassName)
            AddKeyValuePairIfNotEmpty(newDoc, COL_BATCHNAME, batchName)
            If specific Then
                AddKeyValuePairIfNotEmpty(newDoc, COL_TRAINCLASSIFICATION, False.ToString(CultureInfo.InvariantCulture))
                AddKeyValuePairIfNotEmpty(newDoc, COL_TRAINEXTRACTION, False.ToString(CultureInfo.InvariantCulture))
                ' The dash keeps a Comment key present, because an empty string would be skipped
                ' by AddKeyValuePairIfNotEmpty.
                AddKeyValuePairIfNotEmpty(newDoc, COL_TRAINCOMMENT, "-")
            Else
                AddKeyValuePairIfNotEmpty(newDoc, COL_TRAINCLASSIFICATION, ollData.OLClassification.ToString(CultureInfo.InvariantCulture))
                AddKeyValuePairIfNotEmpty(newDoc, COL_TRAINEXTRACTION, ollData.OLExtraction.ToString(CultureInfo.InvariantCulture))
                AddKeyValuePairIfNotEmpty(newDoc, COL_TRAINCOMMENT, ollData.OLComment)
            End If
            AddKeyValuePairIfNotEmpty(newDoc, COL_NTSTATION, ollData.NTStation)
            AddKeyValuePairIfNotEmpty(newDoc, COL_NTUSERNAME, ollData.NTUser)
            AddKeyValuePairIfNotEmpty(newDoc, COL_GROUPVAL, groupValue)
            ' Stored as text and turned back into an Integer with CInt when reading.
            AddKeyValuePairIfNotEmpty(newDoc, COL_PAGECOUNT, newDoc.PageCount.ToString())
            AddKeyValuePairIfNotEmpty(newDoc, COL_INSERTDATE, GetInsertDateString(DateTime.Now()))
        End Sub

        ''' <summary>
        ''' Gives a fixed-width year-month-day string with hyphens, independent of the machine
        ''' culture. Such strings sort chronologically as text, and DateTime.Parse with the
        ''' invariant culture in GetTrainDocs reads them back as midnight of that day.
        ''' </summary>
        Friend Shared Function GetInsertDateString(ByVal dt As DateTime) As String
            Return dt.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Guards every metadata write: a blank key, or a value that is Nothing, empty or
        ''' whitespace, leaves the document untouched, including any value already stored under that
        ''' key.
        ''' </summary>
        Private Sub AddKeyValuePairIfNotEmpty(ByVal doc As IDocument, ByVal sKey As String, ByVal sValue As String)
            If Not String.IsNullOrWhiteSpace(sKey) And Not String.IsNullOrWhiteSpace(sValue) Then
                doc.KeyValuePairs(sKey) = sValue
            End If
        End Sub

        Public Event DBUpdate As INewSamplesDatabase.DBUpdateEventHandler Implements INewSamplesDatabase.DBUpdate

        Public Sub CompactDatabase(ByVal sDBFileName As String) Implements INewSamplesDatabase.CompactDatabase
            Throw New NotImplementedException
        End Sub

        ''' <summary>
        ''' Builds one TrainDoc per document, all specific documents first and then all generic
        ''' ones. Specific entries get TrainSpecific True and both training flags False from code,
        ''' whatever is stored. Generic entries take their flags from the stored strings. A stored
        ''' date, page count or flag that does not parse raises an exception for the whole call.
        ''' </summary>
        Public Function GetTrainDocs(Optional ByVal oFilterOptions As List(Of FilterOption) = Nothing) As List(Of TrainDoc) Implements INewSamplesDatabase.GetTrainDocs
            Dim genericSet As IDocumentSubSet
            Dim specificSet As IDocumentSubSet
            Dim Result As New List(Of TrainDoc)

            ' Looked up again by name from _docSet rather than taken from the cached subset
            ' fields.
            specificSet = _docSet.GetDocumentSubSet(SUBSET_SPECIFIC)
            For Each doc As Galtarix.Transformation.Document In specificSet.Documents
                Dim tdoc As New TrainDoc(Me)
                tdoc.m_BatchClassName = doc.KeyValuePairs(COL_BATCHCLASSNAME)
                tdoc.m_BatchName = doc.KeyValuePairs(COL_BATCHNAME)
                tdoc.m_GroupValue = doc.KeyValuePairs(COL_GROUPVAL)
                tdoc.m_ID = CInt(doc.ID)
                ' Expects the yyyy-MM-dd text written by GetInsertDateString.
                Dim insertDate As DateTime = DateTime.Parse(doc.KeyValuePairs(COL_INSERTDATE), CultureInfo.InvariantCulture)
                tdoc.m_InsertDate = insertDate
                tdoc.m_NTStation = doc.KeyValuePairs(COL_NTSTATION)
                tdoc.m_NTUserName = doc.KeyValuePairs(COL_NTUSERNAME)
                tdoc.m_PageCount = CInt(doc.KeyValuePairs(COL_PAGECOUNT))
                tdoc.m_TrainSpecific = True
                tdoc.m_TrainClassification = False
                tdoc.m_TrainExtraction = False
                tdoc.m_TrainComment = doc.KeyValuePairs(COL_TRAINCOMMENT)
                Result.Add(tdoc)
            Next

            genericSet = _docSet.GetDocumentSubSet(SUBSET_GENERIC)
            For Each doc As Galtarix.Transformation.Document In genericSet.Documents
                Dim tdoc As New TrainDoc(Me)
                tdoc.m_BatchClassName = doc.KeyValuePairs(COL_BATCHCLASSNAME)
                tdoc.m_BatchName = doc.KeyValuePairs(COL_BATCHNAME)
                tdoc.m_GroupValue = doc.KeyValuePairs(COL_GROUPVAL)
                tdoc.m_ID = CInt(doc.ID)
                Dim insertDate As DateTime = DateTime.Parse(doc.KeyValuePairs(COL_INSERTDATE), CultureInfo.InvariantCulture)
                tdoc.m_InsertDate = insertDate
                tdoc.m_NTStation = doc.KeyValuePairs(COL_NTSTATION)
                tdoc.m_NTUserName = doc.KeyValuePairs(COL_NTUSERNAME)
                tdoc.m_PageCount = CInt(doc.KeyValuePairs(COL_PAGECOUNT))
                tdoc.m_TrainSpecific = False
                ' CBool accepts the "True"/"False" strings written by
                ' AddOnlineTrainingInfoToDocument.
                tdoc.m_TrainClassification = CBool(doc.KeyValuePairs(COL_TRAINCLASSIFICATION))
                tdoc.m_TrainExtraction = CBool(doc.KeyValuePairs(COL_TRAINEXTRACTION))
                tdoc.m_TrainComment = doc.KeyValuePairs(COL_TRAINCOMMENT)
                Result.Add(tdoc)
            Next

            Return Result
        End Function

        Public Function GetTrainDocFilter(ByVal sColName As String) As String() Implements INewSamplesDatabase.GetTrainDocFilter
            Throw New NotImplementedException
        End Function

        ''' <summary>
        ''' Opens the document set at sNSDocSetPath, creating the folder and a new generic set when
        ''' the folder or its backend file is missing, and otherwise loading the existing set. If
        ''' creating the set fails it returns early, leaving the subset fields, _dbFilename and the
        ''' import options as they were.
        ''' </summary>
        Public Sub Create(ByVal sNSDocSetPath As String) Implements INewSamplesDatabase.Create
            _docSet = New DocumentSet()

            Dim dbFile As String = Path.Combine(sNSDocSetPath, Galtarix.Transformation.Constants.BackendSQLiteFilename)
            ' A missing folder and a folder without the backend file both count as a new set; an
            ' existing folder is reused.
            If Not Directory.Exists(sNSDocSetPath) OrElse Not File.Exists(dbFile) Then
                If Not Directory.Exists(sNSDocSetPath) Then
                    Directory.CreateDirectory(sNSDocSetPath)
                End If
                Dim documentSetCreated As Boolean = _docSet.Create(eDocumentSetType.DST_Generic, sNSDocSetPath, New ImportDocSettings(False, ImportFileType.MultiPage), _
                                                               SUBSET_GENERIC, False)
                If Not documentSetCreated Then
                    Return
                End If
            Else
                ' DocumentSet already exists
                _docSet.Load(sNSDocSetPath, eDocumentSetType.DST_Generic)
            End If

            ' A loaded set may lack the specific subset; it is added and the set saved at once so
            ' the next load finds it.
            If Not _docSet.GetDocumentSubSetNames().Contains(SUBSET_SPECIFIC) Then
                _docSet.CreateDocumentSubSet(SUBSET_SPECIFIC)
                _docSet.Save()
            End If

            _genericSubSet = _docSet.GetDocumentSubSet(SUBSET_GENERIC)
            _specificSubSet = _docSet.GetDocumentSubSet(SUBSET_SPECIFIC)

            _dbFilename = Path.Combine(sNSDocSetPath, Galtarix.Transformation.Constants.BackendSQLiteFilename)

            ' configure ImportOptions for online learning import
            _importOptionsForSpecific = New ImportOptions(sNSDocSetPath)
            _importOptionsForSpecific.ImageHandling = ImportOptions.eImageHandling.DontChange
            _importOptionsForSpecific.DestinationDirName = SUBSET_SPECIFIC
            _importOptionsForSpecific.DestinationDirHandling = ImportOptions.eDestinationDir.PlaceInSubdirectory

            ' configure ImportOptions for online learning import
            _importOptionsForGeneric = New ImportOptions(sNSDocSetPath)
            _importOptionsForGeneric.ImageHandling = ImportOptions.eImageHandling.DontChange
            _importOptionsForGeneric.DestinationDirName = SUBSET_GENERIC
            _importOptionsForGeneric.DestinationDirHandling = ImportOptions.eDestinationDir.CopyToBase
        End Sub

        ''' <summary>
        ''' Saves pending changes before releasing the set; a second call finds _docSet already
        ''' Nothing and only clears the file name again.
        ''' </summary>
        Public Sub Close() Implements INewSamplesDatabase.Close
            If Not _docSet Is Nothing Then
                _docSet.Save()
                _docSet = Nothing
            End If
            _dbFilename = String.Empty
        End Sub

        ''' <summary>
        ''' Unlike Close, unloads the documents without saving, and expects a set to be open.
        ''' </summary>
        Public Sub Clear()
            _docSet.UnloadDocuments()
            _docSet = Nothing
            _dbFilename = String.Empty
        End Sub

        ''' <summary>
        ''' Delegates to Create, which loads instead of creating when the set already exists.
        ''' </summary>
        Public Sub Open(ByVal sNSDocSetPath As String) Implements INewSamplesDatabase.Open
            Create(sNSDocSetPath)
        End Sub

        Public ReadOnly Property DBFilename() As String Implements INewSamplesDatabase.DBFilename
            Get
                Return _dbFilename
            End Get
        End Property

        ''' <summary>
        ''' Folder part of _dbFilename, cut at the last directory separator, so a set opened at
        ''' D:\NS yields D:\NS; an empty string when nothing is open.
        ''' </summary>
        Public ReadOnly Property DBFilePath() As String Implements INewSamplesDatabase.DBFilePath
            Get
                If Len(_dbFilename) = 0 Then
                    Return ""
                End If
                Return _dbFilename.Substring(0, _dbFilename.LastIndexOf(Path.DirectorySeparatorChar))
            End Get
        End Property

        Public ReadOnly Property Connection() As Data.OleDb.OleDbConnection Implements INewSamplesDatabase.Connection
            Get
                Throw New NotImplementedException
            End Get
        End Property

        Public Property MsgBoxTitle() As String Implements INewSamplesDatabase.MsgBoxTitle
            Get
                Return _msgBoxTitle
            End Get
            Set(ByVal value As String)
                _msgBoxTitle = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the live document count of the specific subset; returns 0 when no set is open or
        ''' the subset does not exist.
        ''' </summary>
        Public Function CountAllSpecificSamples() As Integer Implements INewSamplesDatabase.CountAllSpecificSamples
            If Not _docSet Is Nothing AndAlso _docSet.ContainsSubSet(SUBSET_SPECIFIC) Then
                Return _docSet.GetDocumentSubSet(SUBSET_SPECIFIC).Documents.Count
            End If
            Return 0
        End Function

        Public Function DeleteSpecificSample(ByVal filename As String) As Integer Implements INewSamplesDatabase.DeleteSpecificSample
            Throw New NotSupportedException("Deletion is managed by the project builder, when moving the documents to training set")
        End Function

        Public Function DeleteAllSpecificSamples() As Integer Implements INewSamplesDatabase.DeleteAllSpecificSamples
            Throw New NotSupportedException("Deletion is managed by the project builder, when moving the documents to training set")
        End Function

        ''' <summary>
        ''' Strips spaces and the characters / \ : * ? &lt; &gt; | from the group value. If anything
        ''' remains, the file is named after it with the .xdc extension in the document's current
        ''' folder, so group value "INV 12/3" with file C:\in\a.xdc gives C:\in\INV123.xdc. A
        ''' Nothing, empty or fully stripped value keeps the current name. Equal cleaned values in
        ''' one folder give equal names.
        ''' </summary>
        Private Function GetNewFileNameBasedOnGroupValue(ByVal xDoc As CscXDocument, ByVal sGroupValue As String) As String
            Dim Result As String
            sGroupValue = Replace(sGroupValue, " ", "")
            sGroupValue = Replace(sGroupValue, "/", "")
            sGroupValue = Replace(sGroupValue, "\", "")
            sGroupValue = Replace(sGroupValue, ":", "")
            sGroupValue = Replace(sGroupValue, "*", "")
            sGroupValue = Replace(sGroupValue, "?", "")
            sGroupValue = Replace(sGroupValue, "<", "")
            sGroupValue = Replace(sGroupValue, ">", "")
            sGroupValue = Replace(sGroupValue, "|", "")

            If Not String.IsNullOrEmpty(sGroupValue) Then
                Dim fi As New IO.FileInfo(xDoc.FileName)
                Result = IO.Path.Combine(fi.DirectoryName, sGroupValue & ".xdc")
            Else
                Result = xDoc.FileName
            End If

            Return Result
        End Function

    End Class
End Namespace
