Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Capture.BatchDef
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.Backend

Imports Galtarix.Mailroom.Logger

Imports Galtarix.Capture.Common
Imports Galtarix.Cascade.Extensions

'''
''' Class holding batch folder info, including documents
'''
Public MustInherit Class ACFolder

#Region "Constants"
    ''' <summary>
    ''' Attribute names read from and written to the folder's data element.
    ''' </summary>
    Public Const ATTRIBVAL_FOLDERCLASSNAME As String = "FolderClassName"
    Public Const ATTRIBVAL_INDEXED As String = "Indexed"
    Public Const ATTRIBVAL_INDEXVERIFIED As String = "IndexVerified"

    Public Const ATTRIBVAL_FolderGUID As String = "FolderGUID"
#End Region


#Region "Public Constants"
    ''' <summary>
    ''' Element names of a single folder and of the child collection that holds folders. Both
    ''' folder lookup and folder creation depend on them.
    ''' </summary>
    Public Const XML_Name As String = "Folder"
    Public Const XML_Collection As String = "Folders"
#End Region


#Region "Member Variables"
    Private m_oACBatch As ACBatch
    Private m_oParentFolder As ACFolder
    Private m_oFolderElement As IACDataElement

    Private m_FolderClassName As String
    Private m_Indexed As Boolean
    Private m_IndexVerified As Boolean
    Private m_FolderGUID As String = String.Empty

    ' List of ALL documents (including deleted) - except for those with residual Filename attributes
    Private m_FolderList As New List(Of ACFolder)
    Private m_DocumentList As New List(Of ACDocument)

    ' Field definitions
    Private m_IndexFields As DiagnosticSortedList(Of String, ACIndexField)
    ''' <summary>
    ''' Set only by SetDeleted, and never cleared.
    ''' </summary>
    Private m_bDeleted As Boolean = False

#End Region


    '''
    ''' Creates an instance of document, as batch-language-specific override.
    '''
    Public MustOverride Function InternalCreateDocument(ByVal oDocumentElement As IACDataElement,
                                            ByVal nInternalIndex As Integer,
                                            oACBatch As ACBatch) As ACDocument

    '''
    ''' Creates an instance of subfolder, as batch-language-specific override.
    '''
    Public MustOverride Function InternalCreateFolder(ByVal oFolderElement As IACDataElement,
                                            ByVal nInternalIndex As Integer,
                                            ByVal oParentFolder As ACFolder,
                                            oACBatch As ACBatch) As ACFolder

    Public MustOverride Sub SetInternalIndex(ByVal nFolderIndex As Integer)

    Public MustOverride ReadOnly Property InternalIndex() As Integer


    '''
    ''' CTOR
    '''
    Public Sub New(ByVal oFolder As IACDataElement, ByVal oACBatch As ACBatch, ByVal oParentACFolder As ACFolder)
        BatchLogger.LogDebug("ACFolder", "CTOR", "Initialize KC Folder", MethodStartEnd.Start)

        m_oACBatch = oACBatch
        m_oParentFolder = oParentACFolder
        m_oFolderElement = oFolder

        m_FolderClassName = m_oFolderElement.AttributeValue(ATTRIBVAL_FOLDERCLASSNAME)
        m_Indexed = BoolConverter.Convert(m_oFolderElement.AttributeValue(ATTRIBVAL_INDEXED))
        m_IndexVerified = BoolConverter.Convert(m_oFolderElement.AttributeValue(ATTRIBVAL_INDEXVERIFIED))

        ' FolderGUID is read only when the batch supports reporting. Otherwise it stays
        ' String.Empty.
        If m_oACBatch.SupportsReporting Then
            ' Obtain Folder GUID from batch XML
            m_FolderGUID = GuidConverter.FormatWithoutBrackets(oFolder.AttributeValue(ATTRIBVAL_FolderGUID))
        End If

        ' Documents are loaded before subfolders. Subfolders are created with internal index
        ' -1.
        Me.InitializeDocuments()
        Me.InitializeFolders()

        BatchLogger.LogDebug("ACFolder", "CTOR", String.Format("Initialize KC Folder FolderGUID: {0};Folder Class name: {1}", m_FolderGUID, m_FolderClassName), MethodStartEnd.End)
    End Sub


    ' ----------------------------------------------
    '
    ' Methods merging
    '
    ' ----------------------------------------------

    Public Sub MergeFolders(ByVal oFirstACFolder As ACFolder, ByVal oSecondACFolder As ACFolder)
        BatchLogger.LogDebug("ACFolder", "MergeFolders", "Merging the folders", MethodStartEnd.Start)

        Dim i As Integer 'index of the second folder
        Dim j As Integer 'index of the first folder

        If oFirstACFolder.ParentFolder Is Nothing Then
            BatchLogger.LogDebug("ACFolder", "MergeFolders", "Parent folder of the first folder is the batch", MethodStartEnd.None)
            'Calculations are made from the bottom up of the folders and documents in the second folder
            BatchLogger.LogDebug("ACFolder", "MergeFolders", "Move the documents", MethodStartEnd.None)
            j = oFirstACFolder.ACDocumentCount
            i = oSecondACFolder.ACDocumentCount
            ' Items are moved from the last to the first. Each move takes an item out of the
            ' second folder, so the lower indexes still to be visited stay valid. j stays
            ' fixed, so each earlier item lands before the one moved just before it, and the
            ' original order is kept. Example: D1,D2,D3 moved to j=2 end up at 2, 3 and 4 in
            ' that order.
            While (i >= 1)
                If (Not oSecondACFolder(i).IsDeleted) Then
                    Dim ACd As ACDocument = oSecondACFolder(i)
                    m_oACBatch.MoveDocument(ACd, j)
                End If
                i -= 1
            End While
            BatchLogger.LogDebug("ACFolder", "MergeFolders", "Move the folders", MethodStartEnd.None)
            j = oFirstACFolder.ACFolderCount
            i = oSecondACFolder.ACFolderCount
            While (i >= 1)
                If (Not oSecondACFolder.ACFolder(i).IsDeleted) Then
                    Dim ACf As ACFolder = oSecondACFolder.ACFolder(i)
                    m_oACBatch.MoveFolder(ACf, j)
                End If
                i -= 1
            End While
        Else
            'Second folder is inserted into the parent folder of the first folder before
            BatchLogger.LogDebug("ACFolder", "MergeFolders", "Parent folder of the first folder is a folder", MethodStartEnd.None)
            BatchLogger.LogDebug("ACFolder", "MergeFolders", "Move the documents", MethodStartEnd.None)
            j = oFirstACFolder.ACDocumentCount
            i = oSecondACFolder.ACDocumentCount
            While (i >= 1)
                If (Not oSecondACFolder(i).IsDeleted) Then
                    Dim ACd As ACDocument = oSecondACFolder(i)
                    oFirstACFolder.ParentFolder.MoveDocument(ACd, j)
                End If
                i -= 1
            End While
            BatchLogger.LogDebug("ACFolder", "MergeFolders", "Move the folders", MethodStartEnd.None)
            j = oFirstACFolder.ACFolderCount

            i = oSecondACFolder.ACFolderCount
            ' There is no IsDeleted check here because MoveFolder itself returns at once for a
            ' deleted folder.
            While (i >= 1)
                Dim ACf As ACFolder = oSecondACFolder.ACFolder(i)
                oFirstACFolder.ParentFolder.MoveFolder(ACf, j)
                i -= 1
            End While
        End If
        BatchLogger.LogDebug("ACFolder", "MergeFolders", "Merging the folders", MethodStartEnd.End)
    End Sub


    ' ----------------------------------------------
    '
    ' Methods for moving/inserting documets / subfolders
    '
    ' ----------------------------------------------
    Public Sub MoveDocument(ByVal oACDocument As ACDocument, ByVal nToIndex As Integer)
        BatchLogger.LogDebug("ACFolder", "MoveDocument", "Moving document to new specified position in the folder", MethodStartEnd.Start)


        ' - document has to be moved to the current parent - either batch or another folder (==>m_oFolderElement)
        ' - document has to be moved to the position relative to oBeforeDoc 
        ' - document has to be deleted from previous parent


        'Determine the absolute index of the document to which the selected one will be moved
        Dim nInputDocAbsoluteIdx As Integer
        ' Converts the 1-based target position into the list index of the document that the
        ' moved one must end up before. If the document already sits above the target in this
        ' list, taking it out shifts later entries up by one, so the target is nToIndex rather
        ' than nToIndex - 1. Example: [A,B,C,D], move A to 3: A is at 0, 0 < 2, so it goes
        ' before D (index 3) and the result is [B,C,A,D].
        If Me.m_DocumentList.Contains(oACDocument) AndAlso Me.m_DocumentList.IndexOf(oACDocument) < nToIndex - 1 Then
            nInputDocAbsoluteIdx = nToIndex
        Else
            nInputDocAbsoluteIdx = nToIndex - 1
        End If

        'Change the position of documents in the KC during data element change
        Dim nDocInsertIndex As Integer
        ' A target past the last entry means appending: the element moves to the end of
        ' "Documents", and the list insert index is the count taken while the moved document
        ' may still be in the list.
        If nInputDocAbsoluteIdx + 1 > Me.m_DocumentList.Count Then
            BatchLogger.LogInformation("ACFolder", "MoveDocument", "Moves the given document to the back of selected document", MethodStartEnd.None)
            oACDocument.DataElement.MoveToBack(Me.m_oFolderElement.FindChildElementByName("Documents"))
            nDocInsertIndex = Me.m_DocumentList.Count
        Else
            BatchLogger.LogInformation("ACFolder", "MoveDocument", "Moves the given document to the front of selected document", MethodStartEnd.None)
            oACDocument.DataElement.MoveElementBefore(Me.m_DocumentList.Item(nInputDocAbsoluteIdx).DataElement)
            nDocInsertIndex = nToIndex - 1
        End If

        'Remove the moved doc from the folder from which it is moved.
        BatchLogger.LogDebug("ACFolder", "MoveDocument", "Remove document from document list of parent", MethodStartEnd.None)
        ' Removal happens only after both indexes are worked out. nDocInsertIndex counts the
        ' list after removal, so in the example above A is reinserted at 2, giving [B,C,A,D],
        ' the same order as the data elements.
        If Me.m_DocumentList.Contains(oACDocument) Then
            Me.m_DocumentList.Remove(oACDocument)
        Else
            If oACDocument.ParentFolder Is Nothing Then
                Me.m_oACBatch.RemoveDocumentFromList(oACDocument)
            Else
                oACDocument.ParentFolder.RemoveDocumentFromList(oACDocument)
            End If
        End If

        BatchLogger.LogDebug("ACFolder", "MoveDocument", "Add document to local document list", MethodStartEnd.None)
        'Add the doc to the new position in the document list
        If nDocInsertIndex >= Me.m_DocumentList.Count Then
            Me.m_DocumentList.Add(oACDocument)
        Else
            Me.m_DocumentList.Insert(nDocInsertIndex, oACDocument)
        End If

        oACDocument.ParentFolder = Me

        'force KC to refresh the folder
        Dim nFolderIdx As Integer
        BatchLogger.LogInformation("ACFolder", "MoveDocument", "Force refresh of parent folder in KC", MethodStartEnd.None)
        ' The refresh index is this folder's 1-based position among non-deleted siblings. It
        ' is taken from the parent folder, or from the batch when this folder is top level.
        If (Me.ParentFolder IsNot Nothing) Then
            nFolderIdx = Me.ParentFolder.GetACIndexOfFolder(Me)
        Else
            nFolderIdx = Me.ACBatch.GetACIndexOfFolder(Me)
        End If
        Me.RefreshDataElement(nFolderIdx)

        'Force KC to refresh the document jsut moved
        oACDocument.Refresh()

        BatchLogger.LogDebug("ACFolder", "MoveDocument", "Moving document to new specified position in the folder", MethodStartEnd.End)
    End Sub


    Public Sub MoveDocument(ByVal oACDocument As ACDocument, ByVal oBeforeACDocument As ACDocument)
        BatchLogger.LogDebug("ACFolder", "MoveDocument", "Move document in the folder to another position", MethodStartEnd.None)

        ' Its 0-based index plus one is the 1-based position of oBeforeACDocument. The moved
        ' document takes that slot and pushes it one place back.
        Dim nInputDocAbsoluteIdx As Integer = Me.m_DocumentList.IndexOf(oBeforeACDocument) + 1
        ' A document above it in this list ends one slot earlier, as its own removal shifts
        ' oBeforeACDocument up by one.
        If Me.m_DocumentList.Contains(oACDocument) AndAlso Me.m_DocumentList.IndexOf(oACDocument) < nInputDocAbsoluteIdx - 1 Then
            nInputDocAbsoluteIdx -= 1
        End If
        Me.MoveDocument(oACDocument, nInputDocAbsoluteIdx)
    End Sub


    Public Sub MoveFolder(ByVal oACFolder As ACFolder, ByVal oBeforeACFolder As ACFolder)
        BatchLogger.LogDebug("ACFolder", "MoveFolder", "Move given folder before the specified folder", MethodStartEnd.None)

        ' Same conversion as for documents. oBeforeACFolder must be a child of this folder;
        ' otherwise the computed position is 0.
        Dim nToIndex As Integer = Me.m_FolderList.IndexOf(oBeforeACFolder) + 1
        If Me.m_FolderList.Contains(oACFolder) AndAlso Me.m_FolderList.IndexOf(oACFolder) < nToIndex - 1 Then
            nToIndex -= 1
        End If
        Me.MoveFolder(oACFolder, nToIndex)
    End Sub


    Public Sub MoveFolder(ByVal oACFolder As ACFolder, ByVal nToIndex As Integer)
        BatchLogger.LogDebug("ACFolder", "MoveFolder", String.Format("Move folder to index: {0}", nToIndex), MethodStartEnd.Start)

        ' Deleted folders are skipped, which is why MergeFolders can pass them in without
        ' checking.
        If oACFolder.IsDeleted Then
            Exit Sub
        End If

        ' The folder is already at the requested position, so nothing is moved in the data
        ' elements or the list.
        If Me.m_FolderList.Contains(oACFolder) AndAlso Me.m_FolderList.IndexOf(oACFolder) = nToIndex - 1 Then
            BatchLogger.LogDebug("ACFolder", "MoveFolder", "No change of folder position", MethodStartEnd.None)
            Exit Sub
        End If


        ' - document has to be moved to the current parent - either batch or another folder (==>m_oFolderElement)
        ' - document has to be moved to the position relative to oBeforeDoc 
        ' - document has to be deleted from previous parent
        Dim nInputFolderAbsoluteIdx As Integer
        ' Same position correction as in MoveDocument. A folder moved down from inside this
        ' list skips one slot to make up for its own removal.
        If Me.m_FolderList.Contains(oACFolder) AndAlso Me.m_FolderList.IndexOf(oACFolder) < nToIndex - 1 Then
            nInputFolderAbsoluteIdx = nToIndex
        Else
            nInputFolderAbsoluteIdx = nToIndex - 1
        End If

        Dim oDestFolder As ACFolder = Nothing
        Dim nFolderInsertIndex As Integer
        If nInputFolderAbsoluteIdx + 1 > Me.m_FolderList.Count Then
            BatchLogger.LogInformation("ACFolder", "MoveFolder", "Moves the given folder to the back of selected folder", MethodStartEnd.None)
            oACFolder.DataElement.MoveToBack(Me.m_oFolderElement.FindChildElementByName(XML_Collection))
            nFolderInsertIndex = Me.m_FolderList.Count

        Else
            BatchLogger.LogInformation("ACFolder", "MoveFolder", "Moves the given folder to the front of selected folder", MethodStartEnd.None)
            ' The folder it is placed before is kept so that its data element can be
            ' re-fetched after the move as well.
            oDestFolder = Me.m_FolderList.Item(nInputFolderAbsoluteIdx)
            oACFolder.DataElement.MoveElementBefore(oDestFolder.DataElement)
            nFolderInsertIndex = nToIndex - 1
        End If

        BatchLogger.LogDebug("ACFolder", "MoveFolder", "Remove folder from parent folder list", MethodStartEnd.None)
        If Me.m_FolderList.Contains(oACFolder) Then
            Me.m_FolderList.Remove(oACFolder)
        Else
            If oACFolder.ParentFolder Is Nothing Then
                Me.m_oACBatch.RemoveFolderFromList(oACFolder)
            Else
                oACFolder.ParentFolder.RemoveFolderFromList(oACFolder)
            End If
        End If

        BatchLogger.LogDebug("ACFolder", "MoveFolder", "Add folder to local folder list", MethodStartEnd.None)
        If nFolderInsertIndex >= Me.m_FolderList.Count Then
            Me.m_FolderList.Add(oACFolder)
        Else
            Me.m_FolderList.Insert(nFolderInsertIndex, oACFolder)
        End If
        oACFolder.ParentFolder = Me

        BatchLogger.LogDebug("ACFolder", "MoveFolder", "Refresh folder data element in KC", MethodStartEnd.None)
        Dim nAbsoluteIdx As Integer
        ' The position is read after reinsertion, so it is the folder's final 1-based place in
        ' m_FolderList.
        nAbsoluteIdx = Me.m_FolderList.IndexOf(oACFolder) + 1

        oACFolder.RefreshDataElement(nAbsoluteIdx)
        If oDestFolder IsNot Nothing Then
            nAbsoluteIdx = Me.m_FolderList.IndexOf(oDestFolder) + 1
            oDestFolder.RefreshDataElement(nAbsoluteIdx)
        End If

        BatchLogger.LogDebug("ACFolder", "MoveFolder", String.Format("Move folder to index: {0}", nToIndex), MethodStartEnd.End)
    End Sub

    Public Sub MergeWith(ByVal oACFolder As ACFolder)
        BatchLogger.LogDebug("ACFolder", "MergeWith", "Merging the folder with the actual one", MethodStartEnd.Start)

        Dim nFolderToMergeIdx As Integer = Me.ACDocumentCount
        Dim i, j As Integer

        BatchLogger.LogDebug("ACFolder", "MergeWith", String.Format("Merge {0} documents", oACFolder.ACDocumentCount), MethodStartEnd.None)

        'Move all the documents from the folder to merge into this one
        For j = oACFolder.ACDocumentCount To 1 Step -1
            If Not oACFolder.ACDocument(j).IsDeleted Then
                Dim ACd As ACDocument = oACFolder.ACDocument(j)
                Me.MoveDocument(ACd, nFolderToMergeIdx + 1)
            End If
        Next

        'Move all the folders from the folder to merge into this one
        Dim nFolderMoveToIdx As Integer = Me.ACFolderCount
        BatchLogger.LogDebug("ACFolder", "MergeWith", String.Format("Merge {0} folders", oACFolder.ACFolderCount), MethodStartEnd.None)

        ' After both loops the source folder holds only deleted documents. Its subfolders have
        ' all left it, because moved folders are taken out of its list and deleted ones drop
        ' out through SetDeleted. The Delete call that follows then marks the leftovers
        ' deleted.
        For i = oACFolder.ACFolderCount To 1 Step -1
            If Not oACFolder.ACFolder(i).IsDeleted Then
                Dim ACf As ACFolder = oACFolder.ACFolder(i)
                Me.MoveFolder(ACf, nFolderMoveToIdx + 1)
            End If
        Next

        'Delete this folder - now empty
        oACFolder.Delete()

        BatchLogger.LogDebug("ACFolder", "MergeWith", "Merging the folder with the actual one", MethodStartEnd.End)

    End Sub

    Public Sub InsertFolder(ByVal oACFolder As ACFolder, ByVal nInsertIndex As Integer)
        BatchLogger.LogDebug("ACFolder", "InsertFolder", String.Format("Inserting folder at index: {0}", nInsertIndex), MethodStartEnd.Start)

        Dim oTargetCollection As IACDataElement
        oTargetCollection = Me.m_oFolderElement.FindChildElementByName(XML_Collection)

        Dim nFolderDataElementIdx As Integer
        ' nInsertIndex is 1-based. Any value past the count appends. Otherwise the folder goes
        ' before the one now at that position, and its element is re-fetched at that position.
        If nInsertIndex > Me.m_FolderList.Count Then
            oACFolder.DataElement.MoveToBack(oTargetCollection)
            Me.m_FolderList.Add(oACFolder)
            nFolderDataElementIdx = Me.m_FolderList.Count
        Else
            Dim oFolderNextAfterInsert As IACDataElement = Me.m_FolderList.Item(nInsertIndex - 1).DataElement
            oACFolder.DataElement.MoveElementBefore(oFolderNextAfterInsert)
            Me.m_FolderList.Insert(nInsertIndex - 1, oACFolder)
            nFolderDataElementIdx = nInsertIndex
        End If
        oACFolder.ParentFolder = Me
        oACFolder.RefreshDataElement(nFolderDataElementIdx)
        BatchLogger.LogDebug("ACFolder", "InsertFolder", String.Format("Inserting folder at index: {0}", nInsertIndex), MethodStartEnd.End)
    End Sub

    Public Sub InsertFolder(ByVal oACFolder As ACFolder, ByVal oBeforeACFolder As ACFolder)
        BatchLogger.LogDebug("ACFolder", "InsertFolder", "Inserting folder", MethodStartEnd.Start)
        Dim oTargetCollection As IACDataElement
        oTargetCollection = Me.m_oFolderElement.FindChildElementByName(XML_Collection)
        Dim oFolderNextAfterInsert As IACDataElement = oBeforeACFolder.DataElement
        oACFolder.DataElement.MoveElementBefore(oFolderNextAfterInsert)
        ' oBeforeACFolder must be in this folder's list. Otherwise IndexOf returns -1 and
        ' List.Insert throws, after the data element has already been moved.
        Dim nFolderListIndexInsert As Integer = Me.m_FolderList.IndexOf(oBeforeACFolder)
        Me.m_FolderList.Insert(nFolderListIndexInsert, oACFolder)
        oACFolder.ParentFolder = Me
        oACFolder.RefreshDataElement(nFolderListIndexInsert + 1)
        BatchLogger.LogDebug("ACFolder", "InsertFolder", "Inserting folder", MethodStartEnd.End)
    End Sub


    '''
    ''' Warning - performs no checks
    '''
    Public Sub RemoveFolderFromList(ByVal oACFolder As ACFolder)
        BatchLogger.LogDebug("ACFolder", "RemoveFolderFromList", "Removing folder from list", MethodStartEnd.Start)
        ' A folder not in the list is ignored.
        If Me.m_FolderList.Contains(oACFolder) Then
            Me.m_FolderList.Remove(oACFolder)
        End If
        BatchLogger.LogDebug("ACFolder", "RemoveFolderFromList", "Removing folder from list", MethodStartEnd.End)
    End Sub


    Public Function AddDocument(ByVal newDocGUID As String) As ACDocument 'throws DuplicateDocumentGuidException
        BatchLogger.LogDebug("ACFolder", "AddDocument", String.Format("Creating a document on batch level GUID:{0}", newDocGUID), MethodStartEnd.Start)
        Dim oDocNode As IACDataElement
        oDocNode = Me.m_oACBatch.CreateDocumentElement(newDocGUID)

        Dim oTargetCollection As IACDataElement
        oTargetCollection = Me.m_oFolderElement.FindChildElementByName("Documents")
        oDocNode.MoveToBack(oTargetCollection)
        BatchLogger.LogDebug("ACFolder", "AddDocument", String.Format("Creating a document on batch level GUID:{0}", newDocGUID), MethodStartEnd.End)
        ' The element is placed at the end of this folder's documents before the batch builds
        ' and registers the ACDocument for it.
        Return Me.m_oACBatch.AddDocumentElement(oDocNode, Me, -1)
    End Function


    ''' Inserts a new document to into its correct place relative to oACDocument.
    ''' Assumes that oACDocument is already present in Me's list of documents.
    ''' It also assumes oDocument is in the data model, in nInsertIdx-1 position
    Public Sub InsertDocument(ByVal oACDocument As ACDocument, ByVal nInsertIdx As Integer)
        BatchLogger.LogDebug("ACFolder", "InsertDocument", String.Format("Insert a document at index: {0}", nInsertIdx), MethodStartEnd.Start)
        Dim oDocNode As IACDataElement

        ' nInsertIdx is 1-based. A value past the count appends, and a value below 1 makes
        ' Item throw.
        If nInsertIdx - 1 >= Me.m_DocumentList.Count Then
            oACDocument.DataElement.MoveToBack(Me.m_oFolderElement.FindChildElementByName("Documents"))
            Me.m_DocumentList.Add(oACDocument)
        Else
            Dim oACDocumentCurrCorrespondingToInsert As ACDocument = Me.m_DocumentList.Item(nInsertIdx - 1)
            oDocNode = oACDocument.DataElement
            oDocNode.MoveElementBefore(oACDocumentCurrCorrespondingToInsert.DataElement)
            Me.m_DocumentList.Insert(nInsertIdx - 1, oACDocument)
        End If
        oACDocument.ParentFolder = Me
        oACDocument.Refresh()
        BatchLogger.LogDebug("ACFolder", "InsertDocument", String.Format("Insert a document at index: {0}", nInsertIdx), MethodStartEnd.End)
    End Sub


    ''' Inserts a new document before the passed one, assuming it is in Galtarix Capture list
    Public Sub InsertDocument(ByVal oACDocument As ACDocument, ByVal oBeforeACDocument As ACDocument)
        BatchLogger.LogDebug("ACFolder", "InsertDocument", "Insert a document", MethodStartEnd.Start)
        Dim oDocNode As IACDataElement
        Dim nDocListIndex As Integer
        oDocNode = oACDocument.DataElement
        oDocNode.MoveElementBefore(oBeforeACDocument.DataElement)
        ' oBeforeACDocument must be in this folder's list. Otherwise IndexOf returns -1 and
        ' List.Insert throws.
        nDocListIndex = Me.m_DocumentList.IndexOf(oBeforeACDocument)
        Me.m_DocumentList.Insert(nDocListIndex, oACDocument)
        oACDocument.ParentFolder = Me
        oACDocument.Refresh()
        BatchLogger.LogDebug("ACFolder", "InsertDocument", "Insert a document", MethodStartEnd.End)
    End Sub


    '''
    ''' Warning - performs no checks
    '''
    Public Sub RemoveDocumentFromList(ByVal oACDocument As ACDocument)
        ' Removes the first occurrence. A document not in the list leaves it unchanged.
        Me.m_DocumentList.Remove(oACDocument)
    End Sub


    '''
    ''' Add the document to the internal list
    ''' Different version because it handles also the GUID
    '''
    Public Sub AddDocumentToInternalList(ByVal oACDocument As ACDocument)
        Me.m_DocumentList.Add(oACDocument)
    End Sub


    ''' Returns unique folder identificaiton
    Public ReadOnly Property FolderGUID() As String
        Get
            Return m_FolderGUID
        End Get
    End Property

    '''
    ''' Returns IACDataElement of the folder
    '''
    Public ReadOnly Property DataElement() As IACDataElement
        Get
            Return Me.m_oFolderElement
        End Get
    End Property

    '''
    ''' Returns parent ACFolder, if any, or Nothing, if topmost level
    ''' Only KCData.ACBatch should use this to set inital Nothing.
    '''
    Public Property ParentFolder() As ACFolder
        Get
            Return Me.m_oParentFolder
        End Get
        Set(ByVal value As ACFolder)
            Me.m_oParentFolder = value
        End Set
    End Property

    '''
    ''' Returns the related Batch object
    '''
    Public ReadOnly Property ACBatch() As ACBatch
        Get
            Return m_oACBatch
        End Get
    End Property

    '''
    ''' Get the definition of specified field
    '''
    Public Function GetFieldByName(ByVal sName As String) As ACIndexField
        BatchLogger.LogDebug("ACFolder", "GetFieldByName", "Get folder field by name", MethodStartEnd.None)
        InitializeFields()

        Return m_IndexFields.Item(sName)
    End Function

    '''
    ''' Get the full Index Field definitions list
    '''
    Public Function GetFields() As DiagnosticSortedList(Of String, ACIndexField)
        BatchLogger.LogDebug("ACFolder", "GetFields", "Get the complete list of folder fields", MethodStartEnd.None)
        InitializeFields()
        Return m_IndexFields
    End Function

    '''
    ''' Get the count of index fields
    '''
    Public Function GetFieldCount() As Integer
        BatchLogger.LogDebug("ACFolder", "GetFieldCount", "Get the number of defined folder fields", MethodStartEnd.None)
        InitializeFields()

        Return m_IndexFields.Count
    End Function

    '''
    ''' Returns the field at the given 1-based index
    '''
    Public Function GetFieldByIndex(ByVal Index As Integer) As ACIndexField
        BatchLogger.LogDebug("ACFolder", "GetFieldByIndex", "Get the index field wrapper object for given 1-based index", MethodStartEnd.None)
        InitializeFields()

        ' Index is 1-based and is shifted to 0-based for Values.
        Return m_IndexFields.Values.Item(Index - 1)
    End Function


    ''' Returns the nDocIndex-th document in the folder from the indexed list 
    Default Public ReadOnly Property ACDocument(ByVal nDocIndex As Integer) As ACDocument
        Get
            Return m_DocumentList.Item(nDocIndex - 1)
        End Get
    End Property

    ''' Returns the nDocIndex-th document in the folder. Document indexing stores both non-deleted and deleted documents
    ''' Returns the nDocIndex-th document in the folder from the list of documents, ommitting either the deleted ones 
    Public Function GetDocumentByIndex(ByVal nDocIndex As Integer) As ACDocument
        BatchLogger.LogDebug("ACFolder", "GetDocumentByIndex", "Get the specified document", MethodStartEnd.None)
        Dim nDocListIdx As Integer
        ' nDocIndex counts only non-deleted documents. Each deleted document met before the
        ' match raises the target by one, turning it into a raw list position. Example: [A,
        ' B(deleted), C] with index 2 gives C. Returns Nothing when there are fewer
        ' non-deleted documents.
        For nDocListIdx = 1 To Me.ACDocumentCount
            If Me.ACDocument(nDocListIdx).IsDeleted Then
                'Increment nDocIndex counter so that these deleted documents do not reside in the index
                nDocIndex += 1
            ElseIf nDocIndex = nDocListIdx Then
                Return Me.ACDocument(nDocListIdx)
            End If
        Next
        Return Nothing
    End Function


    '''
    ''' Returns the number of documents, including the deleted ones
    '''
    Public ReadOnly Property ACDocumentCount() As Integer
        Get
            Return m_DocumentList.Count
        End Get
    End Property


    '''
    ''' Returns the 1-based index of the given folder, not counting deleted folders
    '''
    Public Function GetACIndexOfFolder(ByVal oACFolder As ACFolder) As Integer
        BatchLogger.LogDebug("ACFolder", "GetACIndexOfFolder", "Get the index of folder in KC", MethodStartEnd.None)
        Dim nIdx As Integer
        Dim nFolderKCIdxTemp As Integer

        nIdx = Me.m_FolderList.IndexOf(oACFolder)

        'Correct the nIdx by the number of deleted folders occuring before the nIdx-th one of the m_folderList
        nFolderKCIdxTemp = nIdx + 1

        If nIdx < 0 Then
            Return -1
        End If

        Dim nIdxOfThisFolder As Integer
        ' The loop runs up to and including nIdx, so a deleted folder is not counted even at
        ' its own position. Example: [F1(deleted), F2, F3] gives 2 for F3. This matches the
        ' positions of the remaining Folder elements used by RefreshDataElement.
        For nIdxOfThisFolder = 0 To nIdx
            If Me.m_FolderList.Item(nIdxOfThisFolder).IsDeleted Then
                nFolderKCIdxTemp -= 1
            End If
        Next

        Return nFolderKCIdxTemp
    End Function

    ''' 
    ''' Returns the nFolderIndex-th sub-folder in the batch
    ''' Returns Nothing if the batch contains less folders
    Public Function GetFolderByIndex(ByVal nFolderIndex As Integer) As ACFolder
        BatchLogger.LogDebug("ACFolder", "GetFolderByIndex", "Get the specified folder", MethodStartEnd.None)
        Dim nFolderIdx As Integer
        ' Same counting as GetDocumentByIndex: the requested index skips deleted folders.
        ' Returns Nothing when there are too few.
        For nFolderIdx = 1 To Me.ACFolderCount
            If Me.ACFolder(nFolderIdx).IsDeleted Then
                'Increment nFolderIdx counter so that these deleted folders do not reside in the index
                nFolderIndex += 1
            ElseIf nFolderIndex = nFolderIdx Then
                Return Me.ACFolder(nFolderIdx)
            End If
        Next
        Return Nothing
    End Function

    '''
    ''' Returns the nFolderIndex-th sub-folder in the batch
    '''
    Public ReadOnly Property ACFolder(ByVal nFolderIndex As Integer) As ACFolder
        Get
            Return m_FolderList.Item(nFolderIndex - 1)
        End Get
    End Property

    Public ReadOnly Property ACFolderCount() As Integer
        Get
            Return m_FolderList.Count
        End Get
    End Property

    '''
    ''' Name of the folder class
    ''' Invalidates current list of fields
    ''' + writes into the backend immediately
    '''
    Public Property FolderClassName() As String
        Get
            Return m_FolderClassName

        End Get
        Set(ByVal value As String)
            ' The element is written and the cache cleared only when the name actually
            ' changes. The log entry is written either way.
            If Not m_FolderClassName = value Then
                m_FolderClassName = value
                m_oFolderElement.AttributeValue(ATTRIBVAL_FOLDERCLASSNAME) = value

                ' Force re-read
                m_IndexFields = Nothing
            End If

            BatchLogger.LogDebug("ACFolder", ATTRIBVAL_FOLDERCLASSNAME, String.Format("Setting FolderClassName to: {0}", value), MethodStartEnd.None)
        End Set
    End Property


    '''
    ''' True if the folder has been indexed
    ''' + writes into the backend immediately
    '''
    Public Property Indexed() As Boolean
        Get
            Return m_Indexed

        End Get
        Set(ByVal value As Boolean)
            ' The backend is written before the cached value, so if that write throws, the
            ' cached value stays as it was.
            m_oFolderElement.AttributeValue(ATTRIBVAL_INDEXED) = BoolConverter.ConvertBack(value)
            m_Indexed = value
        End Set
    End Property

    ''' Returns list of all folders contained in this folder at any level recursively
    Public Function GetAllFolders() As List(Of ACFolder)
        BatchLogger.LogDebug("ACFolder", "GetAllFolders", "Get the list of all folder contained in this folder recursively", MethodStartEnd.None)
        Dim arrFolders As List(Of ACFolder) = Nothing
        Dim arrThisFolders As New List(Of ACFolder)
        Dim oFolder As ACFolder
        Dim i, j As Integer
        ' Depth-first: each folder is followed at once by all of its descendants. m_FolderList
        ' is never Nothing in this class, so a list is always returned, and it is empty when
        ' there are no subfolders.
        If Not Me.m_FolderList Is Nothing Then
            For i = 0 To Me.m_FolderList.Count - 1
                oFolder = Me.m_FolderList.Item(i)
                arrThisFolders.Add(oFolder)
                arrFolders = oFolder.GetAllFolders()
                If Not arrFolders Is Nothing Then
                    For j = 0 To arrFolders.Count - 1
                        arrThisFolders.Add(arrFolders.Item(j))
                    Next
                End If
            Next i
            Return arrThisFolders
        End If
        Return Nothing
    End Function

    Public Function GetAllDocuments() As List(Of ACDocument)
        BatchLogger.LogDebug("ACFolder", "GetAllDocuments", "Get all documents contained in this folder recursively", MethodStartEnd.None)
        Dim arrDocuments As List(Of ACDocument)
        Dim arrThisDocuments As New List(Of ACDocument)
        Dim j, k As Integer
        Dim doc As ACDocument
        ' This folder's documents come first, then those of each subfolder in turn. Deleted
        ' documents are included.
        For j = 0 To Me.m_DocumentList.Count - 1
            doc = Me.m_DocumentList.Item(j)
            arrThisDocuments.Add(doc)
        Next j

        For k = 0 To Me.m_FolderList.Count - 1
            arrDocuments = Me.m_FolderList.Item(k).GetAllDocuments()

            If arrDocuments IsNot Nothing Then
                For j = 0 To arrDocuments.Count - 1
                    arrThisDocuments.Add(arrDocuments.Item(j))
                Next
            End If
        Next
        Return arrThisDocuments
    End Function

    '''
    ''' Create sub folder and insert element in Galtarix Capture folder tree at the end of folders and before documents
    '''
    Public Function CreateChildFolder(ByVal GUID As String) As ACFolder
        BatchLogger.LogDebug("ACFolder", "CreateChildFolder", String.Format("Create a sub-folder GUID: {0}", GUID), MethodStartEnd.Start)

        'Find the element where to insert the node
        Dim oTargetCollection As IACDataElement
        BatchLogger.LogInformation("ACFolder", "CreateChildFolder", "Create folder element in batch root", MethodStartEnd.Start)
        Dim oNewFolderElement As IACDataElement = Me.m_oACBatch.CreateChildFolderElement(GUID)

        oTargetCollection = Me.m_oFolderElement.FindChildElementByName(XML_Collection)
        BatchLogger.LogInformation("ACFolder", "CreateChildFolder", "Create folder element in batch root", MethodStartEnd.End)

        BatchLogger.LogInformation("ACFolder", "CreateChildFolder", "Move the new folder to last position of current folder", MethodStartEnd.None)
        oNewFolderElement.MoveToBack(oTargetCollection)

        'Need to create the new object first, to get the index / position in the flat list
        Dim oChildACFolder As ACFolder

        ' The batch's total folder count is passed as the new folder's internal index, before
        ' the folder is added to the batch's flat list.
        oChildACFolder = Me.InternalCreateFolder(oNewFolderElement,
                        Me.m_oACBatch.TotalACFolderCount, Me, Me.m_oACBatch)

        Me.m_FolderList.Add(oChildACFolder)

        BatchLogger.LogDebug("ACFolder", "CreateChildFolder", "Add new folder to flat list of batch", MethodStartEnd.None)

        ' Registers the folder in the batch's flat list as well as in this folder's list.
        oChildACFolder.ACBatch.AddIndexedACFolder(oChildACFolder)

        ' Otherwise KC would remember previous field definitions:
        Dim nFolderKCIdx As Integer = Me.m_FolderList.Count
        ' The new element was moved to the end, so its 1-based position equals the new count.
        oChildACFolder.RefreshDataElement(nFolderKCIdx)

        BatchLogger.LogDebug("ACFolder", "CreateChildFolder", String.Format("Create a sub-folder GUID: {0}", GUID), MethodStartEnd.End)
        Return oChildACFolder

    End Function


    '''
    ''' Mark this folder as deleted now. Beware; doesn't delete subdocuments
    ''' and Delete() for that is based on this method
    '''
    Friend Sub SetDeleted()
        BatchLogger.LogDebug("ACFolder", "SetDeleted", "Mark this folder as deleted", MethodStartEnd.Start)

        'Reset the data element
        m_oFolderElement = Nothing
        m_bDeleted = True

        ' A top-level folder has no parent folder, so it is removed from the batch's list
        ' instead.
        If m_oParentFolder IsNot Nothing Then
            m_oParentFolder.RemoveFolderFromList(Me)
        Else
            m_oACBatch.RemoveFolderFromList(Me)
        End If

        BatchLogger.LogDebug("ACFolder", "SetDeleted", "Mark this folder as deleted", MethodStartEnd.End)
    End Sub

    Public Sub Delete()
        BatchLogger.LogDebug("ACFolder", "Delete", "Delete the corresponding folder", MethodStartEnd.Start)

        ' ALL folder properties are read directly from the data element

        Me.DataElement.Delete()    'Writes to the backend immediately
        ' This must follow DataElement.Delete, because SetDeleted clears the element reference
        ' and also takes this folder out of its parent's or the batch's list.
        Me.SetDeleted()

        ' Updates the ACDocument classes
        Dim nDocIdx As Integer
        ' Documents already marked deleted are left alone, so each one is marked only once.
        For nDocIdx = Me.m_DocumentList.Count - 1 To 0 Step -1
            Dim oACDoc = Me.m_DocumentList(nDocIdx)
            If Not oACDoc.IsDeleted Then
                oACDoc.SetDeleted()
            End If
        Next

        DeleteChildFolders()

        BatchLogger.LogDebug("ACFolder", "Delete", "Delete the corresponding folder", MethodStartEnd.End)
    End Sub

    '''
    ''' Hidden method called during the ACFolder.Delete() method
    ''' Marks all subfolders with all their subdocuments as Deleted = True
    '''
    Private Sub DeleteChildFolders()
        BatchLogger.LogDebug("ACFolder", "DeleteChildFolders", "Recursively delete all the folders with documents in it", MethodStartEnd.Start)
        'Mark all the (child) folders as deleted, including all documents stored in it
        Dim nFolderIdx As Integer
        ' SetDeleted on a child whose parent is this folder removes it from m_FolderList.
        ' Walking from the end keeps the indexes still to be visited valid.
        For nFolderIdx = Me.m_FolderList.Count - 1 To 0 Step -1
            Dim oFolder As ACFolder = Me.m_FolderList.Item(nFolderIdx)
            If oFolder.IsDeleted Then Continue For


            Dim nDocIdx As Integer
            For nDocIdx = oFolder.ACDocumentCount To 1 Step -1
                Dim oACDocument As ACDocument = oFolder.ACDocument(nDocIdx)
                If oACDocument.IsDeleted Then Continue For

                oACDocument.SetDeleted()
            Next

            oFolder.DeleteChildFolders()
            ' A child is marked only after its documents and its own subfolders, because its
            ' DeleteChildFolders reads its folder list. Only the objects are marked here; no
            ' child data element is deleted separately.
            oFolder.SetDeleted()
        Next
        BatchLogger.LogDebug("ACFolder", "DeleteChildFolders", "Recursively delete all the folders with documents in it", MethodStartEnd.End)
    End Sub

    Public ReadOnly Property IsDeleted() As Boolean
        Get
            Return m_bDeleted
        End Get
    End Property


#Region "Custom string name-value storage methods"

    ''implemented as property of ACElement
    Public Function GetCssValue(ByVal cssName As String, ByVal useUtf7Encoding As Boolean) As String
        Return CustomStorageStringAccessor.GetValue(m_oFolderElement, CustomStorageStringType.FolderCustomStorageString, cssName, useUtf7Encoding)
    End Function

    ''implemented as property of ACElement
    Public Sub SetCssValue(ByVal cssName As String, ByVal value As String, ByVal useUtf7Encoding As Boolean)
        CustomStorageStringAccessor.SetValue(m_oFolderElement, CustomStorageStringType.FolderCustomStorageString, cssName, value, useUtf7Encoding)
    End Sub

    ''implemented as method of ACElement
    Public Function GetCssCount() As Integer
        Return CustomStorageStringAccessor.GetCount(m_oFolderElement, CustomStorageStringType.FolderCustomStorageString)
    End Function

    ''implemented as method of ACElement
    Public Sub GetCssByIndex(ByVal index As Integer, ByRef cssName As String, ByRef cssValue As String, ByVal useUtf7Encoding As Boolean)
        CustomStorageStringAccessor.GetElementByIndex(m_oFolderElement, CustomStorageStringType.FolderCustomStorageString, index, cssName, cssValue, useUtf7Encoding)
    End Sub

#End Region

    Public Sub RefreshDocumentAttributes()
        BatchLogger.LogDebug("ACFolder", "RefreshDocumentAttributes", "Refresh the attributes of all documents in this folder", MethodStartEnd.None)

        ' Refresh the ACDocument list
        Dim nDocIdx As Integer
        For nDocIdx = 0 To m_DocumentList.Count - 1
            m_DocumentList.Item(nDocIdx).RefreshAttibutes()
        Next
    End Sub

    '''
    ''' Activates the element for the folder of the given index
    '''
    Public Sub RefreshDataElement(ByVal nElementIndex As Integer)
        BatchLogger.LogDebug("ACFolder", "RefreshDataElement", "Refresh the data element of the folder by the given index", MethodStartEnd.None)
        Dim oFolder As IACDataElement
        ' Re-fetches the folder's element by position among the parent's Folder elements,
        ' using the batch element for a top-level folder. The index must be the 1-based
        ' position after the move, not counting deleted folders.
        If Me.m_oParentFolder Is Nothing Then 'Folder is in batch
            oFolder = GetDataElementByIndex(Me.m_oACBatch.BatchElement, nElementIndex)
        Else
            oFolder = GetDataElementByIndex(Me.m_oParentFolder.DataElement, nElementIndex)

        End If

        Me.m_oFolderElement = oFolder
    End Sub


    Private Function GetDataElementByIndex(ByVal oParent As IACDataElement, ByVal nElementIndex As Integer) As IACDataElement
        BatchLogger.LogDebug("ACFolder", "GetDataElementByIndex", "Get data element by index", MethodStartEnd.Start)
        ' Collection Item is 1-based here, as in the loops in InitializeFields and
        ' InitializeDocuments.
        Dim oDoc As IACDataElement = oParent.
            FindChildElementByName(XML_Collection).
            FindChildElementsByName(XML_Name).Item(nElementIndex)

        BatchLogger.LogDebug("ACFolder", "GetDataElementByIndex", "Get data element by index", MethodStartEnd.End)
        Return oDoc

    End Function

    '''
    ''' Create a list of folder fields
    '''
    Private Sub InitializeFields()
        BatchLogger.LogDebug("ACFolder", "InitializeFields", "Initializing fields", MethodStartEnd.Start)

        ' Fields are read once and cached. Setting FolderClassName clears the cache, so the
        ' next call reads them again from the element.
        If Me.m_IndexFields Is Nothing Then
            Me.m_IndexFields = New DiagnosticSortedList(Of String, ACIndexField)

            Dim oFoldersCol As IACDataElementCollection = Me.m_oFolderElement.
                FindChildElementByName("IndexFields").
                FindChildElementsByName("IndexField")

            For nFieldIdx As Integer = 1 To oFoldersCol.Count
                Dim oFieldEle As IACDataElement = oFoldersCol.Item(nFieldIdx)
                Dim field As New ACIndexField(oFieldEle)
                Me.m_IndexFields.Add(field.Name, field)

            Next
        End If


        BatchLogger.LogDebug("ACFolder", "InitializeFields", "Initializing fields", MethodStartEnd.End)
    End Sub

    '''
    ''' Initialize documents held directly in this folder,
    ''' ignoring sub-folders
    '''
    Private Sub InitializeDocuments()
        BatchLogger.LogDebug("ACFolder", "InitializeDocuments", "Initializing documents", MethodStartEnd.Start)

        ' Replaces the list created at the field declaration, so the list always reflects the
        ' current element.
        Me.m_DocumentList = New List(Of ACDocument)

        Dim oDocsCol As IACDataElementCollection = Me.GetDocuments()

        If Not oDocsCol Is Nothing Then
            For nDocIndex As Integer = 1 To oDocsCol.Count
                Dim oDocumentElement As IACDataElement = oDocsCol.Item(nDocIndex)
                Dim document As ACDocument = Me.InternalCreateDocument(oDocumentElement, -1, m_oACBatch)
                ' The unique ID is generated before the Released check, so it is also
                ' generated for documents that are then left out.
                If m_oACBatch.UniqueIdAvailable Then
                    document.GenerateUniqueID()
                End If
                ' do not add document with Filename attributes still present to the list, IT IS NOT REAL DOCUMENT!
                If Not (document.Released) Then
                    m_DocumentList.Add(document)
                End If
            Next
        End If
        BatchLogger.LogDebug("ACFolder", "InitializeDocuments", "Initializing documents", MethodStartEnd.End)
    End Sub

    '''
    ''' Returns collection of eventual child documents
    ''' 
    Private Function GetDocuments() As IACDataElementCollection
        BatchLogger.LogInformation("ACFolder", "GetDocuments", "Get document collection from KC", MethodStartEnd.Start)
        Dim oDocsCol As IACDataElementCollection = Me.m_oFolderElement.
            FindChildElementByName("Documents").
            FindChildElementsByName("Document")
        BatchLogger.LogInformation("ACFolder", "GetDocuments", "Get document collection from KC", MethodStartEnd.End)
        Return oDocsCol
    End Function

    '''
    ''' Initilialize sub-folders
    '''
    Private Sub InitializeFolders()
        BatchLogger.LogDebug("ACFolder", "InitializeFolders", "Initializing folders", MethodStartEnd.Start)

        Me.m_FolderList = New List(Of ACFolder)

        Dim oFoldersCol As IACDataElementCollection = GetFolders()

        Dim oChildACfolder As ACFolder

        If Not oFoldersCol Is Nothing Then

            For nFolderIndex As Integer = 1 To oFoldersCol.Count
                Dim oFolderElement As IACDataElement = oFoldersCol.Item(nFolderIndex)
                oChildACfolder = Me.InternalCreateFolder(oFolderElement, -1, Me, Me.m_oACBatch)

                Me.m_FolderList.Add(oChildACfolder)
            Next
        End If
        BatchLogger.LogDebug("ACFolder", "InitializeFolders", "Initializing folders", MethodStartEnd.End)
    End Sub


    '''
    ''' Returns collection of child folders
    ''' 
    Private Function GetFolders() As IACDataElementCollection
        BatchLogger.LogInformation("ACFolder", "GetFolders", "Get folder collection from KC", MethodStartEnd.Start)

        Dim oFoldersRef As IACDataElement

        ' If the Folders child cannot be found, the error is logged and Nothing is returned.
        ' InitializeFolders then leaves the folder with no subfolders instead of failing
        ' construction.
        Try
            oFoldersRef = Me.m_oFolderElement.FindChildElementByName(XML_Collection)
        Catch ex As Exception
            BatchLogger.LogError("ACFolder", "GetFolders", String.Format("Error: {0}", ex.ToString), MethodStartEnd.None)

            Return Nothing
        End Try

        Dim oFolders As IACDataElementCollection = oFoldersRef.FindChildElementsByName(XML_Name)
        BatchLogger.LogInformation("ACFolder", "GetFolders", "Get folder collection from KC", MethodStartEnd.End)
        Return oFolders
    End Function

End Class
