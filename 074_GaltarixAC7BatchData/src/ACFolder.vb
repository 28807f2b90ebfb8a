' Wraps one folder element of a batch data tree as a tree of objects: child folders, documents and
' lazily loaded index fields. It keeps that object tree and the underlying data elements in step
' when items are added, moved, merged or deleted. Building a folder builds its whole subtree,
' because the constructor loads documents and then child folders, and each child's constructor
' repeats the walk. Every move or insert first repositions the data element, then updates the
' in-memory lists, then rebinds wrappers through RefreshDataElement or Refresh. Public positions
' are 1-based while the lists are 0-based, and lookups such as GetFolderByIndex skip entries
' flagged as deleted.
Imports Galtarix.Shared
Imports Galtarix.Shared.AC7FileAccessInterfaces
Imports Galtarix.Shared.AC7Storage

Public MustInherit Class ACFolder
    Implements IDisposable
    ''' <summary>
    ''' Makes Dispose run its release work once; later calls do nothing.
    ''' </summary>
    Private _disposed As Boolean
    ''' <summary>
    ''' Attribute names read from and written to the folder element; the two flags count as true
    ''' only when the attribute is exactly "1".
    ''' </summary>
    Public Const ATTRIBVAL_FOLDERCLASSNAME As String = "FolderClassName"
    Public Const ATTRIBVAL_INDEXED As String = "Indexed"
    Public Const ATTRIBVAL_INDEXVERIFIED As String = "IndexVerified"

    ''' <summary>
    ''' Element names of a single folder and of the collection element that holds sibling folders;
    ''' RefreshDataElement and the folder moves look elements up by these names.
    ''' </summary>
    Public Const XML_Name As String = "Folder"
    Public Const XML_Collection As String = "Folders"

    ''' <summary>
    ''' The owning batch; folders directly under the batch have no parent folder, and several
    ''' methods fall back to the batch in that case.
    ''' </summary>
    Private m_oACBatch As ACBatch
    Private m_oParentFolder As ACFolder
    ''' <summary>
    ''' The data element this wrapper reads and writes. Moves rebind it through RefreshDataElement,
    ''' and SetDeleted sets it to Nothing.
    ''' </summary>
    Private m_oFolderElement As DBLiteOpt.ACDataElement
    Private m_FolderClassName As String
    Private m_Indexed As Boolean
    Private m_IndexVerified As Boolean
    ''' <summary>
    ''' Replaced by InitializeDocuments and InitializeFolders during construction; both hold entries
    ''' in the same order as the elements under the folder element.
    ''' </summary>
    Private m_FolderList As List(Of ACFolder) = New List(Of ACFolder)
    Private m_DocumentList As List(Of ACDocument) = New List(Of ACDocument)
    ''' <summary>
    ''' Built on first use by InitializeFields. The FolderClassName setter sets it back to Nothing
    ''' so the next access rebuilds it.
    ''' </summary>
    Private m_IndexFields As DiagnosticSortedList(Of String, ACIndexField)

    Private m_bDeleted As Boolean = False

    ''' <summary>
    ''' Factories that concrete subclasses supply for child wrappers; loading passes -1 as the
    ''' internal index, and CreateChildFolder passes the batch's TotalACFolderCount.
    ''' </summary>
    Public MustOverride Function InternalCreateDocument(ByVal oDocumentElement As DBLiteOpt.ACDataElement, ByVal nInternalIndex As Integer, ByVal oACBatch As ACBatch) As ACDocument
    Public MustOverride Function InternalCreateFolder(ByVal oFolderElement As DBLiteOpt.ACDataElement, ByVal nInternalIndex As Integer, ByVal oParentFolder As ACFolder, ByVal oACBatch As ACBatch) As ACFolder

    Public MustOverride Sub SetInternalIndex(ByVal nFolderIndex As Integer)
    Public MustOverride ReadOnly Property InternalIndex() As Integer


    ''' <summary>
    ''' Field initializers have already created empty lists, but InitializeDocuments and
    ''' InitializeFolders replace them. Documents are loaded before child folders, and each child
    ''' folder recursively loads its own subtree here.
    ''' </summary>
    Public Sub New(ByVal oFolder As DBLiteOpt.ACDataElement, ByVal oACBatch As ACBatch, ByVal oParentACFolder As ACFolder)

        m_oACBatch = oACBatch
        m_oParentFolder = oParentACFolder
        m_oFolderElement = oFolder


        ' The cast to the underscore interface type is the pattern used throughout to reach
        ' AttributeValue, FindChildElementByName and the element-moving calls.
        m_FolderClassName = CType(m_oFolderElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_FOLDERCLASSNAME)
        m_Indexed = CType(m_oFolderElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_INDEXED).Equals("1")
        m_IndexVerified = CType(m_oFolderElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_INDEXVERIFIED).Equals("1")

        InitializeDocuments()
        InitializeFolders()

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Tears down the subtree: releases the COM wrapper for the folder element, disposes child
    ''' folders, documents and index fields recursively, and then drops the references. The
    ''' Disposing argument does not change what is released.
    ''' </summary>
    Private Sub Dispose(ByVal Disposing As Boolean)
        If Not _disposed Then
            m_oACBatch = Nothing
            m_oParentFolder = Nothing
            If Not m_oFolderElement Is Nothing Then
                ' Marshal.ReleaseComObject decrements the runtime callable wrapper's reference
                ' count for the element.
                Runtime.InteropServices.Marshal.ReleaseComObject(m_oFolderElement)
                m_oFolderElement = Nothing
            End If
            If Not m_FolderList Is Nothing Then
                Dim oFolder As ACFolder
                For Each oFolder In m_FolderList
                    oFolder.Dispose()
                Next
                m_FolderList.Clear()
                m_FolderList = Nothing
            End If
            If Not m_DocumentList Is Nothing Then
                Dim oDocument As ACDocument
                For Each oDocument In m_DocumentList
                    oDocument.Dispose()
                Next
                m_DocumentList.Clear()
                m_DocumentList = Nothing
            End If
            If Not m_IndexFields Is Nothing Then
                Dim nIndex As Integer
                For nIndex = 0 To m_IndexFields.Count - 1
                    m_IndexFields.Values(nIndex).Dispose()
                Next
                m_IndexFields.Clear()
                m_IndexFields = Nothing
            End If
            _disposed = True
        End If
    End Sub

    ''' <summary>
    ''' Moves the live documents and folders of oSecondACFolder into the container that holds
    ''' oFirstACFolder. That container is the batch when oFirstACFolder has no parent, and otherwise
    ''' its parent folder. The insertion position comes from oFirstACFolder's own document and
    ''' folder counts. The loops run from last to first, so removing each moved item from the source
    ''' list leaves the remaining indexes valid. Every item is moved to the same position, so each
    ''' one lands ahead of the item moved just before it, and the original order is kept.
    ''' </summary>
    Public Sub MergeFolders(ByVal oFirstACFolder As ACFolder, ByVal oSecondACFolder As ACFolder)
        Dim Index As Integer
        Dim nAppendIndex As Integer

        If oFirstACFolder.ParentFolder Is Nothing Then
            'I am at batch level
            'Append the documents
            nAppendIndex = oFirstACFolder.ACDocumentCount
            For Index = oSecondACFolder.ACDocumentCount To 1 Step -1
                If Not oSecondACFolder.ACDocument(Index).IsDeleted Then
                    Dim ACDocument As ACDocument = oSecondACFolder.ACDocument(Index)
                    m_oACBatch.MoveDocument(ACDocument, nAppendIndex)
                End If
            Next
            'Append Folders
            nAppendIndex = oFirstACFolder.ACFolderCount
            For Index = oSecondACFolder.ACFolderCount To 1 Step -1
                If Not oSecondACFolder.ACFolder(Index).IsDeleted Then
                    Dim ACFolder As ACFolder = oSecondACFolder.ACFolder(Index)
                    m_oACBatch.MoveFolder(ACFolder, nAppendIndex)
                End If
            Next
        Else
            'Append the documents
            nAppendIndex = oFirstACFolder.ACDocumentCount
            For Index = oSecondACFolder.ACDocumentCount To 1 Step -1
                If Not oSecondACFolder.ACDocument(Index).IsDeleted Then
                    Dim ACDocument As ACDocument = oSecondACFolder.ACDocument(Index)
                    oFirstACFolder.ParentFolder.MoveDocument(ACDocument, nAppendIndex)
                End If
            Next

            'Append Folders
            nAppendIndex = oFirstACFolder.ACFolderCount
            ' No deleted check here; MoveFolder itself returns early for a deleted folder.
            For Index = oSecondACFolder.ACFolderCount To 1 Step -1
                Dim ACFolder As ACFolder = oSecondACFolder.ACFolder(Index)
                oFirstACFolder.ParentFolder.MoveFolder(ACFolder, nAppendIndex)
            Next

        End If
    End Sub


    ''' <summary>
    ''' Places oACDocument at 1-based position nToIndex in this folder, taking it from this list,
    ''' another folder or the batch. When the document already sits above the target, the element is
    ''' placed before the entry one further down, because its own removal shifts the list. Example:
    ''' with [A,B,C,D], moving A to 3 gives nNewIndex 3, the element goes before D, A is removed to
    ''' give [B,C,D] and is inserted at 2, giving [B,C,A,D]. Moving D to 2 gives nNewIndex 1, the
    ''' element goes before B, and the result is [A,D,B,C].
    ''' </summary>
    Public Sub MoveDocument(ByVal oACDocument As ACDocument, ByVal nToIndex As Integer)
        Dim nNewIndex As Integer
        Dim nNewElementIndex As Integer

        'Determine Document list index
        If m_DocumentList.Contains(oACDocument) AndAlso m_DocumentList.IndexOf(oACDocument) < (nToIndex - 1) Then
            nNewIndex = nToIndex
        Else
            nNewIndex = nToIndex - 1
        End If


        ' A target past the last entry moves the element to the back of the Documents child and
        ' appends it to the list.
        If nNewIndex + 1 > m_DocumentList.Count Then
            ' need to move to back
            CType(oACDocument.DataElement, DBLiteOpt._ACDataElement).MoveToBack(CType(m_oFolderElement, DBLiteOpt._ACDataElement).FindChildElementByName("Documents"))
            nNewElementIndex = m_DocumentList.Count
        Else
            CType(oACDocument.DataElement, DBLiteOpt._ACDataElement).MoveElementBefore(m_DocumentList(nNewIndex).DataElement)
            nNewElementIndex = nToIndex - 1
        End If

        ' move ACDocument from old list
        If m_DocumentList.Contains(oACDocument) Then
            m_DocumentList.Remove(oACDocument)
        Else
            ' A document with no parent folder belongs to the batch's own list.
            If oACDocument.ParentFolder Is Nothing Then
                m_oACBatch.RemoveDocumentFromList(oACDocument)
            Else
                oACDocument.ParentFolder.RemoveDocumentFromList(oACDocument)
            End If
        End If

        ' Add ACDocument in new list
        If nNewElementIndex >= m_DocumentList.Count Then
            m_DocumentList.Add(oACDocument)
        Else
            m_DocumentList.Insert(nNewElementIndex, oACDocument)
        End If

        ' Set ParentFolder
        oACDocument.ParentFolder = Me
        ' Update element index in XML
        If Not ParentFolder Is Nothing Then
            nNewElementIndex = ParentFolder.GetACIndexOfFolder(Me)
        Else
            nNewElementIndex = Me.ACBatch.GetACIndexOfFolder(Me)
        End If
        Me.RefreshDataElement(nNewElementIndex)
        oACDocument.Refresh()

    End Sub

    ''' <summary>
    ''' Example: with [A,B,C,D], moving A before C gives nToIndex 3, which drops to 2. MoveDocument
    ''' then places A before C and inserts it at 1, giving [B,A,C,D].
    ''' </summary>
    Public Sub MoveDocument(ByVal oACDocument As ACDocument, ByVal oBeforeACDocument As ACDocument)
        Dim nToIndex As Integer
        nToIndex = m_DocumentList.IndexOf(oBeforeACDocument) + 1
        ' A document above it in this list ends one slot earlier, as its own removal shifts
        ' oBeforeACDocument up by one.
        If m_DocumentList.Contains(oACDocument) AndAlso m_DocumentList.IndexOf(oACDocument) < nToIndex - 1 Then
            nToIndex -= 1
        End If
        MoveDocument(oACDocument, nToIndex)
    End Sub

    ''' <summary>
    ''' Same adjustment as the document version: a folder that sits above oBeforeACFolder in this
    ''' list ends up one slot earlier after its own removal.
    ''' </summary>
    Public Sub MoveFolder(ByVal oACFolder As ACFolder, ByVal oBeforeACFolder As ACFolder)
        Dim nToIndex As Integer
        nToIndex = m_FolderList.IndexOf(oBeforeACFolder) + 1
        If m_FolderList.Contains(oACFolder) AndAlso m_FolderList.IndexOf(oACFolder) < nToIndex - 1 Then
            nToIndex -= 1
        End If
        MoveFolder(oACFolder, nToIndex)
    End Sub

    ''' <summary>
    ''' Follows the same index rules as MoveDocument(ACDocument, Integer). It returns at once for a
    ''' deleted folder or one already at the target position. After the lists change, it rebinds the
    ''' moved folder and the folder it was placed before to their new list positions.
    ''' </summary>
    Public Sub MoveFolder(ByVal oACFolder As ACFolder, ByVal nToIndex As Integer)
        Dim nElementIndex As Integer
        Dim nNewIndex As Integer
        Dim oOldACFolder As ACFolder
        Dim nNewElementIndex As Integer


        If oACFolder.IsDeleted Then
            Exit Sub
        End If

        If m_FolderList.Contains(oACFolder) AndAlso m_FolderList.IndexOf(oACFolder) = (nToIndex - 1) Then
            Exit Sub
        End If

        oOldACFolder = Nothing

        'Get New List Index
        If m_FolderList.Contains(oACFolder) AndAlso m_FolderList.IndexOf(oACFolder) < (nToIndex - 1) Then
            nNewIndex = nToIndex
        Else
            nNewIndex = nToIndex - 1
        End If

        ' Move Element in XML
        If (nNewIndex + 1) > m_FolderList.Count Then
            CType(oACFolder.DataElement, DBLiteOpt._ACDataElement).MoveToBack(CType(m_oFolderElement, DBLiteOpt._ACDataElement).FindChildElementByName(XML_Collection))
            nNewElementIndex = m_FolderList.Count
        Else
            ' Kept so that the displaced sibling's element binding can also be refreshed at the
            ' end.
            oOldACFolder = m_FolderList(nNewIndex)
            CType(oACFolder.DataElement, DBLiteOpt._ACDataElement).MoveElementBefore(oOldACFolder.DataElement)
            nNewElementIndex = nToIndex - 1
        End If

        'Remove ACFolder from old list
        If m_FolderList.Contains(oACFolder) Then
            m_FolderList.Remove(oACFolder)
        Else
            If oACFolder.ParentFolder Is Nothing Then
                m_oACBatch.RemoveFolderFromList(oACFolder)
            Else
                oACFolder.ParentFolder.RemoveFolderFromList(oACFolder)
            End If
        End If

        ' Add ACFolder in new list
        If nNewElementIndex >= m_FolderList.Count Then
            m_FolderList.Add(oACFolder)
        Else
            m_FolderList.Insert(nNewElementIndex, oACFolder)
        End If

        'Set ParentFolder
        oACFolder.ParentFolder = Me

        ' Refresh the index values in XML
        nElementIndex = m_FolderList.IndexOf(oACFolder) + 1
        oACFolder.RefreshDataElement(nElementIndex)

        'Refresh the data element for the old folder at the new location
        If Not oOldACFolder Is Nothing Then
            nElementIndex = m_FolderList.IndexOf(oOldACFolder) + 1
            oOldACFolder.RefreshDataElement(nElementIndex)
        End If
    End Sub

    'Public Method, Mainly for EAS/AC4 Configurations
    Public Sub MergeWith(ByVal oACFolder As ACFolder)
        Dim nAppendIndex As Integer
        'Move all of the documents
        nAppendIndex = ACDocumentCount
        For n As Integer = oACFolder.ACDocumentCount To 1 Step -1
            If Not oACFolder.ACDocument(n).IsDeleted Then
                Dim oACDocument As ACDocument
                oACDocument = oACFolder.ACDocument(n)
                'Insert at current position + 1
                MoveDocument(oACDocument, nAppendIndex + 1)
            End If
        Next

        ' Move all of the folders
        nAppendIndex = ACFolderCount
        For n As Integer = oACFolder.ACFolderCount To 1 Step -1
            If Not oACFolder.ACFolder(n).IsDeleted Then
                Dim oACFolderC As ACFolder
                oACFolderC = oACFolder.ACFolder(n)
                MoveFolder(oACFolderC, nAppendIndex + 1)
            End If
        Next

        ' Delete the now empty folder
        oACFolder.Delete()
    End Sub

    ' Public Methods for inserting folder
    Public Sub InsertFolder(ByVal oACFolder As ACFolder, ByVal nInsertIndex As Integer)
        Dim oOldACFolder As ACFolder
        Dim oFolderelement As DBLiteOpt.ACDataElement
        Dim nNewIndex As Integer

        oFolderelement = CType(m_oFolderElement, DBLiteOpt._ACDataElement).FindChildElementByName(XML_Collection)

        If nInsertIndex > m_FolderList.Count Then
            CType(oACFolder.DataElement, DBLiteOpt._ACDataElement).MoveToBack(oFolderelement)
            m_FolderList.Add(oACFolder)
            nNewIndex = m_FolderList.Count
        Else
            oOldACFolder = m_FolderList(nInsertIndex - 1)
            CType(oACFolder.DataElement, DBLiteOpt._ACDataElement).MoveElementBefore(oOldACFolder.DataElement)
            m_FolderList.Insert(nInsertIndex - 1, oACFolder)
            nNewIndex = nInsertIndex
        End If

        oACFolder.ParentFolder = Me
        oACFolder.RefreshDataElement(nNewIndex)
    End Sub

    ''' <summary>
    ''' oBeforeACFolder must be in this folder's list; otherwise IndexOf returns -1 and List.Insert
    ''' throws ArgumentOutOfRangeException. The folder is rebound to the 1-based position of the
    ''' slot it now takes.
    ''' </summary>
    Public Sub InsertFolder(ByVal oACFolder As ACFolder, ByVal oBeforeACFolder As ACFolder)

        Dim oFolderelement As DBLiteOpt.ACDataElement
        Dim nNewIndex As Integer

        oFolderelement = CType(m_oFolderElement, DBLiteOpt._ACDataElement).FindChildElementByName(XML_Collection)

        CType(oACFolder.DataElement, DBLiteOpt._ACDataElement).MoveElementBefore(oBeforeACFolder.DataElement)
        nNewIndex = m_FolderList.IndexOf(oBeforeACFolder)
        m_FolderList.Insert(nNewIndex, oACFolder)

        oACFolder.ParentFolder = Me
        oACFolder.RefreshDataElement(nNewIndex + 1)

    End Sub

    ' Path for internal use only
    Public Sub RemoveFolderFromList(ByVal oACFolder As ACFolder)
        If m_FolderList.Contains(oACFolder) Then
            m_FolderList.Remove(oACFolder)
        End If
    End Sub

    ' Public Methods for adding document  to folder
    Public Function AddDocument() As ACDocument
        Dim oDocumentElement As DBLiteOpt.ACDataElement
        Dim oDocumentsElement As DBLiteOpt.ACDataElement
        oDocumentElement = m_oACBatch.CreateDocumentElement
        oDocumentsElement = CType(m_oFolderElement, DBLiteOpt._ACDataElement).FindChildElementByName("Documents")
        CType(oDocumentElement, DBLiteOpt._ACDataElement).MoveToBack(oDocumentsElement)
        Return m_oACBatch.AddDocumentElement(oDocumentElement, Me, -1)
    End Function

    ''' <summary>
    ''' nInsertIdx is 1-based; any value past the end appends. Like InsertFolder, it does not take
    ''' the document out of another list.
    ''' </summary>
    Public Sub InsertDocument(ByVal oACDocument As ACDocument, ByVal nInsertIdx As Integer)

        If (nInsertIdx - 1) >= m_DocumentList.Count Then
            CType(oACDocument.DataElement, DBLiteOpt._ACDataElement).MoveToBack(CType(m_oFolderElement, DBLiteOpt._ACDataElement).FindChildElementByName("Documents"))
            m_DocumentList.Add(oACDocument)
        Else
            Dim oACDocument2 As ACDocument = m_DocumentList(nInsertIdx - 1)
            CType(oACDocument.DataElement, DBLiteOpt._ACDataElement).MoveElementBefore(oACDocument2.DataElement)
            m_DocumentList.Insert(nInsertIdx - 1, oACDocument)
        End If

        ' Set ParentFolder
        oACDocument.ParentFolder = Me
        oACDocument.Refresh()

    End Sub

    ''' <summary>
    ''' oBeforeACDocument must already be in this list, or IndexOf yields -1 and the insert fails.
    ''' </summary>
    Public Sub InsertDocument(ByVal oACDocument As ACDocument, ByVal oBeforeACDocument As ACDocument)
        Dim nnIndex As Integer
        CType(oACDocument.DataElement, DBLiteOpt._ACDataElement).MoveElementBefore(oBeforeACDocument.DataElement)
        nnIndex = m_DocumentList.IndexOf(oBeforeACDocument)
        m_DocumentList.Insert(nnIndex, oACDocument)

        ' Set ParentFolder
        oACDocument.ParentFolder = Me
        oACDocument.Refresh()

    End Sub

    ' Path for internal use only
    Public Sub RemoveDocumentFromList(ByVal oACDocument As ACDocument)
        m_DocumentList.Remove(oACDocument)
    End Sub
    ' Path for internal use only
    Public Sub AddDocumentToInternalList(ByVal oACDocument As ACDocument)
        m_DocumentList.Add(oACDocument)
    End Sub

    Public ReadOnly Property DataElement() As DBLiteOpt.ACDataElement
        Get
            Return m_oFolderElement
        End Get
    End Property

    ''' <summary>
    ''' The setter's parameter shares the field's name, so Me. is required to reach the field rather
    ''' than assigning the parameter to itself.
    ''' </summary>
    Public Property ParentFolder() As ACFolder
        Get
            Return m_oParentFolder
        End Get
        Set(ByVal m_oParentFolder As ACFolder)
            Me.m_oParentFolder = m_oParentFolder
        End Set
    End Property

    Public ReadOnly Property ACBatch() As ACBatch
        Get
            Return m_oACBatch
        End Get
    End Property

    ''' <summary>
    ''' Each field accessor first makes sure the lazily built field list exists, so they can be
    ''' called in any order.
    ''' </summary>
    Public Function GetFieldByName(ByVal sName As String) As ACIndexField
        InitializeFields()
        Return m_IndexFields.Item(sName)
    End Function

    Public Function GetFields() As DiagnosticSortedList(Of String, ACIndexField)
        InitializeFields()
        Return m_IndexFields
    End Function
    Public Function GetFieldCount() As Integer
        InitializeFields()
        Return m_IndexFields.Count
    End Function
    ''' <summary>
    ''' Index is 1-based and follows the order of the list's Values collection.
    ''' </summary>
    Public Function GetFieldByIndex(ByVal Index As Integer) As ACIndexField
        InitializeFields()
        Return m_IndexFields.Values(Index - 1)
    End Function


    ''' <summary>
    ''' 1-based raw access to the list, including entries flagged as deleted; an index outside 1 to
    ''' ACDocumentCount throws.
    ''' </summary>
    Default Public ReadOnly Property ACDocument(ByVal nDocIndex As Integer) As ACDocument
        Get
            Dim oACDocument As ACDocument
            oACDocument = m_DocumentList.Item(nDocIndex - 1)
            Return oACDocument
        End Get
    End Property

    ''' <summary>
    ''' Returns the nDocIndex-th non-deleted document, or Nothing. Every deleted entry met before
    ''' the match raises the target by one. Example: with [A deleted, B, C] and a request for 2, A
    ''' raises the target to 3, B is skipped, and C is returned as the second live document.
    ''' </summary>
    Public Function GetDocumentByIndex(ByVal nDocIndex As Integer) As ACDocument
        Dim nddIndex As Integer
        For nddIndex = 1 To Me.ACDocumentCount
            If Me.ACDocument(nddIndex).IsDeleted Then
                nDocIndex += 1
            Else
                If nDocIndex = nddIndex Then
                    Return Me.ACDocument(nddIndex)
                End If
            End If
        Next
        Return Nothing
    End Function
    Public ReadOnly Property ACDocumentCount() As Integer
        Get
            ACDocumentCount = m_DocumentList.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the folder's 1-based position counting only non-deleted siblings, or -1 if it is not
    ''' in this list. Example: with [F1 deleted, F2, F3], F3 is at list index 2, which gives 3 minus
    ''' 1 for F1, so the result is 2.
    ''' </summary>
    Public Function GetACIndexOfFolder(ByVal oACFolder As ACFolder) As Integer

        Dim nIndex As Integer = m_FolderList.IndexOf(oACFolder)
        GetACIndexOfFolder = nIndex + 1
        If nIndex < 0 Then Return -1
        For n = 0 To nIndex
            If m_FolderList.Item(n).IsDeleted Then
                GetACIndexOfFolder -= 1
            End If
        Next

    End Function

    ''' <summary>
    ''' Same skipping rule as GetDocumentByIndex, applied to child folders.
    ''' </summary>
    Public Function GetFolderByIndex(ByVal nFolderIndex As Integer) As ACFolder
        Dim nndIndex As Integer
        For nndIndex = 1 To Me.ACFolderCount
            If Me.ACFolder(nndIndex).IsDeleted Then
                nFolderIndex += 1
            Else
                If nFolderIndex = nndIndex Then
                    Return Me.ACFolder(nndIndex)
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' 1-based and counts flagged entries; out-of-range values throw.
    ''' </summary>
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

    ''' <summary>
    ''' A changed class name is written to the element and drops the cached index fields, so the
    ''' next field access reloads them from the element.
    ''' </summary>
    Public Property FolderClassName() As String
        Get
            Return m_FolderClassName
        End Get
        Set(ByVal Value As String)
            If m_FolderClassName <> Value Then
                m_FolderClassName = Value
                CType(m_oFolderElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_FOLDERCLASSNAME) = Value
                m_IndexFields = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written as "1" or "0", the same form the constructor reads back.
    ''' </summary>
    Public Property Indexed() As Boolean
        Get
            Return m_Indexed
        End Get
        Set(ByVal Value As Boolean)
            m_Indexed = Value
            If Value Then
                CType(m_oFolderElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_INDEXED) = "1"
            Else
                CType(m_oFolderElement, DBLiteOpt._ACDataElement).AttributeValue(ATTRIBVAL_INDEXED) = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns all descendant folders in depth-first preorder: each folder comes immediately before
    ''' its own subtree. It returns Nothing only when the folder list has been cleared by Dispose.
    ''' </summary>
    Public Function GetAllFolders() As List(Of ACFolder)
        Dim oACFolder As ACFolder
        Dim oChildFolderList As List(Of ACFolder)
        GetAllFolders = New List(Of ACFolder)
        If Not m_FolderList Is Nothing Then
            'Loop On the folders
            For i As Integer = 0 To (m_FolderList.Count - 1)
                oACFolder = m_FolderList(i)
                'Add the current folder
                GetAllFolders.Add(oACFolder)
                'Look for the child folders
                oChildFolderList = oACFolder.GetAllFolders
                'If any
                If Not oChildFolderList Is Nothing Then
                    'Then add them to the returnd list
                    For ii As Integer = 0 To (oChildFolderList.Count - 1)
                        GetAllFolders.Add(oChildFolderList(ii))
                    Next
                End If
            Next
            Return GetAllFolders
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' This folder's own documents come first, followed by each child folder's documents, collected
    ''' recursively in list order. Entries that are flagged but still in a list are included.
    ''' </summary>
    Public Function GetAllDocuments() As List(Of ACDocument)
        Dim oACFolder As ACFolder
        Dim oChildDocumentList As List(Of ACDocument)
        GetAllDocuments = New List(Of ACDocument)

        'Loop on the documents
        For i As Integer = 0 To (m_DocumentList.Count - 1)
            Dim oACDocument As ACDocument = m_DocumentList(i)
            'And to the list
            GetAllDocuments.Add(oACDocument)
        Next

        'Loop On the folders
        For i As Integer = 0 To (m_FolderList.Count - 1)
            oACFolder = m_FolderList(i)
            'Look for documents in the child folder
            oChildDocumentList = oACFolder.GetAllDocuments
            'If any
            If Not oChildDocumentList Is Nothing Then
                'Then add them to the returnd list
                For ii As Integer = 0 To (oChildDocumentList.Count - 1)
                    GetAllDocuments.Add(oChildDocumentList(ii))
                Next
            End If
        Next
        Return GetAllDocuments
    End Function
    ''' <summary>
    ''' The new element goes last under the Folders child. The wrapper is created with the batch's
    ''' current total folder count as its internal index, registered with the batch, and bound to
    ''' the last position.
    ''' </summary>
    Public Function CreateChildFolder() As ACFolder
        Dim oACFolder As ACFolder
        Dim oFolderElement As DBLiteOpt.ACDataElement
        Dim oFoldersElement As DBLiteOpt.ACDataElement
        Dim nNewIndex As Integer

        oFolderElement = m_oACBatch.CreateChildFolderElement
        oFoldersElement = CType(m_oFolderElement, DBLiteOpt._ACDataElement).FindChildElementByName(XML_Collection)
        CType(oFolderElement, DBLiteOpt._ACDataElement).MoveToBack(oFoldersElement)

        oACFolder = InternalCreateFolder(oFolderElement, m_oACBatch.TotalACFolderCount, Me, m_oACBatch)
        m_FolderList.Add(oACFolder)
        oACFolder.ACBatch.AddIndexedACFolder(oACFolder)
        nNewIndex = m_FolderList.Count
        oACFolder.RefreshDataElement(nNewIndex)

        Return oACFolder
    End Function

    ''' <summary>
    ''' Clears the element reference, sets the flag, and takes the folder out of its parent's list,
    ''' or the batch's list when it has no parent. After this the CSS and field methods have no
    ''' element to use.
    ''' </summary>
    Friend Sub SetDeleted()
        m_oFolderElement = Nothing
        m_bDeleted = True

        If m_oParentFolder Is Nothing Then
            m_oACBatch.RemoveFolderFromList(Me)
        Else
            m_oParentFolder.RemoveFolderFromList(Me)
        End If

    End Sub

    ''' <summary>
    ''' The element is deleted before SetDeleted runs, because SetDeleted sets the reference that
    ''' DataElement returns to Nothing. Documents are visited from last to first so that removal
    ''' from the list during SetDeleted does not skip entries.
    ''' </summary>
    Public Sub Delete()

        'We need to delete the element that the folder is associated to
        Call CType(Me.DataElement, DBLiteOpt._ACDataElement).Delete()

        SetDeleted()
        ' We need to delete folder's documents
        For n = m_DocumentList.Count - 1 To 0 Step -1
            Dim oACDocument As ACDocument = m_DocumentList(n)
            If Not oACDocument.IsDeleted Then
                oACDocument.SetDeleted()
            End If
        Next

        ' We need to delete the folder's child folders
        DeleteChildFolders()


    End Sub

    ''' <summary>
    ''' Flags the whole subtree bottom-up. Each child's documents and descendants are flagged before
    ''' the child itself. The loop runs backward because the child's SetDeleted removes it from this
    ''' folder's list.
    ''' </summary>
    Private Sub DeleteChildFolders()
        For n = m_FolderList.Count - 1 To 0 Step -1
            Dim oACFolder As ACFolder = m_FolderList(n)
            If Not oACFolder.IsDeleted Then
                'Delete the folder documents
                For nn As Integer = oACFolder.ACDocumentCount To 1 Step -1
                    Dim oACDocument As ACDocument = oACFolder.ACDocument(nn)
                    If Not oACDocument.IsDeleted Then
                        oACDocument.SetDeleted()
                    End If
                Next
                'Delete the child folders
                oACFolder.DeleteChildFolders()
                'Set the child folder as deleted
                oACFolder.SetDeleted()
            End If
        Next
    End Sub

    Public ReadOnly Property IsDeleted() As Boolean
        Get
            IsDeleted = m_bDeleted
        End Get
    End Property

#Region " CSS Methods"
    ''' <summary>
    ''' The CSS members pass through to modXML with the folder CSS type and this folder's current
    ''' element; the UTF-7 flag is passed on unchanged.
    ''' </summary>
    Public Function GetCSSValue(ByVal CSSName As String, ByVal bUseUTF7Encoding As Boolean) As String
        Return modXML.GetCSSValue(m_oFolderElement, modXML.CSSType.cssFolder, CSSName, bUseUTF7Encoding)
    End Function
    Public Sub SetCSSValue(ByVal CSSName As String, ByVal Value As String, ByVal bUseUTF7Encoding As Boolean)
        Call modXML.SetCSSValue(m_oFolderElement, modXML.CSSType.cssFolder, CSSName, Value, bUseUTF7Encoding)
    End Sub
    Public Function CSSValueIsTrue(ByVal CSSName As String, ByVal bUseUTF7Encoding As Boolean) As Boolean
        Return modXML.CSSValueIsTrue(m_oFolderElement, modXML.CSSType.cssFolder, CSSName, bUseUTF7Encoding)
    End Function
    Public Function GetCSSCount() As Integer
        Return modXML.GetCSSCount(m_oFolderElement, modXML.CSSType.cssFolder)
    End Function
    Public Sub GetCSSByIndex(ByVal Index As Integer, ByRef CSSName As String, ByRef CSSValue As String, ByVal bUseUTF7Encoding As Boolean)
        Call modXML.GetCSSByIndex(m_oFolderElement, modXML.CSSType.cssFolder, Index, CSSName, CSSValue, bUseUTF7Encoding)
    End Sub
#End Region

    ''' <summary>
    ''' Asks each document in this folder, but not in child folders, to reload its attributes.
    ''' </summary>
    Public Sub RefreshDocumentAttributes()
        Dim nIndex As Integer
        For nIndex = 0 To m_DocumentList.Count - 1
            Dim oACDocument As ACDocument = m_DocumentList(nIndex)
            oACDocument.RefreshAttibutes()
        Next
    End Sub

    ' Public Method for set and refresh Index Values.
    ' Also used for my moving of Element in AC4
    Public Sub RefreshDataElement(ByVal nElementIndex As Integer)
        Dim oFolderElement As DBLiteOpt.ACDataElement
        If m_oParentFolder Is Nothing Then
            oFolderElement = modXML.GetACDataElementByIndex(m_oACBatch.BatchElement, XML_Collection, XML_Name, nElementIndex)
        Else
            oFolderElement = modXML.GetACDataElementByIndex(m_oParentFolder.DataElement, XML_Collection, XML_Name, nElementIndex)
        End If
        m_oFolderElement = oFolderElement
    End Sub

    ''' <summary>
    ''' Runs only while the cache is Nothing. It wraps each IndexField element under IndexFields,
    ''' using the field's Name as the key.
    ''' </summary>
    Private Sub InitializeFields()
        Dim nIndex As Integer
        'This sub needs to initialize the field list for this folder instance.

        If m_IndexFields Is Nothing Then
            m_IndexFields = New DiagnosticSortedList(Of String, ACIndexField)()

            Dim oFieldsElement As DBLiteOpt.ACDataElement
            Dim oFieldElements As DBLiteOpt.ACDataElementCollection
            Dim oFieldElement As DBLiteOpt.ACDataElement
            Dim oIndexField As ACIndexField

            oFieldsElement = CType(m_oFolderElement, DBLiteOpt._ACDataElement).FindChildElementByName("IndexFields")
            oFieldElements = CType(oFieldsElement, DBLiteOpt._ACDataElement).FindChildElementsByName("IndexField")

            For nIndex = 1 To CType(oFieldElements, DBLiteOpt._ACDataElementCollection).Count
                'Create an ACIndexFieldObject Add it to the list...
                oFieldElement = CType(oFieldElements, DBLiteOpt._ACDataElementCollection).ItemByIndex(nIndex)
                oIndexField = New ACIndexField(oFieldElement)
                m_IndexFields.Add(oIndexField.Name, oIndexField)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Wraps each document element of this folder with -1 as the internal index. It generates a
    ''' unique ID when the batch supports one. Documents reporting Released are left out of the
    ''' list, although their elements remain.
    ''' </summary>
    Private Sub InitializeDocuments()
        Dim oDocument As ACDocument
        Dim oDocumentElements As DBLiteOpt.ACDataElementCollection
        Dim oDocumentElement As DBLiteOpt.ACDataElement
        Dim nDocIndex As Integer
        m_DocumentList = New List(Of ACDocument)()
        oDocumentElements = modXML.GetDocuments(m_oFolderElement)
        If Not oDocumentElements Is Nothing Then
            For nDocIndex = 1 To CType(oDocumentElements, DBLiteOpt._ACDataElementCollection).Count
                oDocumentElement = CType(oDocumentElements, DBLiteOpt._ACDataElementCollection).ItemByIndex(nDocIndex)
                oDocument = InternalCreateDocument(oDocumentElement, -1, m_oACBatch)
                If m_oACBatch.UniqueIdAvailable Then
                    oDocument.GenerateUniqueID()
                End If

                If Not oDocument.Released Then
                    m_DocumentList.Add(oDocument)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Each InternalCreateFolder call runs a child constructor, which loads that child's documents
    ''' and folders, so this builds the whole subtree under this folder.
    ''' </summary>
    Private Sub InitializeFolders()
        Dim oFolders As DBLiteOpt.ACDataElementCollection
        Dim oFolderE As DBLiteOpt.ACDataElement
        Dim oACFolder As ACFolder
        Dim nFolderIndex As Integer

        m_FolderList = New List(Of ACFolder)()
        oFolders = modXML.GetFolders(m_oFolderElement)
        If Not oFolders Is Nothing Then
            For nFolderIndex = 1 To CType(oFolders, DBLiteOpt._ACDataElementCollection).Count
                oFolderE = CType(oFolders, DBLiteOpt._ACDataElementCollection).ItemByIndex(nFolderIndex)
                oACFolder = InternalCreateFolder(oFolderE, -1, Me, m_oACBatch)
                m_FolderList.Add(oACFolder)
            Next
        End If
    End Sub

End Class
