' Adapts one CscXDocument to IDocument, so that code written for the documents of a set can edit
' it. Its identity comes from the XDoc's FileName: ID is fixed at -1, and the relative name is
' just the file name. The members that belong to a set return Nothing or empty collections. One
' m_Modified flag serves both Modified and XDocModified. The conflict and error members pass their
' calls on to an ExtractionTrainingFiles object, which is built from the XDoc's path on first use.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation.Interfaces

''' <summary>
''' A document of the designer's own lists (an XDoc file of a training or test folder) as the document editor
''' (dlgEditDocument) takes it: the editor shows and edits its XDocument. It belongs to no document set, so it has
''' no set, folder, pages or key/value pairs of one.
''' </summary>
Friend Class XDocDocument
    Implements IDocument

    ''' <summary>
    ''' Set once in the constructor and not checked there. Every file-name member reads it, so a
    ''' Nothing XDoc makes those members throw.
    ''' </summary>
    Private ReadOnly m_XDoc As CscXDocument
    ''' <summary>
    ''' A single flag backs both Modified and XDocModified, so setting either one through
    ''' SetModified or SetXDocModified changes both.
    ''' </summary>
    Private m_Modified As Boolean
    ''' <summary>
    ''' Stays Nothing until a conflict or error member first goes through TrainingFiles.
    ''' </summary>
    Private m_TrainingFiles As Galtarix.Transformation.ExtractionTrainingFiles

    Public Sub New(ByVal XDoc As CscXDocument)
        m_XDoc = XDoc
    End Sub

    Public ReadOnly Property ID As Long Implements IDocument.ID
        Get
            ' The same -1 for every instance, so ID can't tell two of these documents apart.
            Return -1
        End Get
    End Property

    Public ReadOnly Property Filename As String Implements IDocument.Filename
        Get
            ' Path.GetFileName drops the folder: for Train\a.xdc it returns a.xdc.
            Return System.IO.Path.GetFileName(m_XDoc.FileName)
        End Get
    End Property

    Public ReadOnly Property RelativeFilename As String Implements IDocument.RelativeFilename
        Get
            ' There is no set folder to be relative to, so the relative name is the bare file
            ' name. Two XDocs with the same name in different folders therefore share it.
            Return Filename
        End Get
    End Property

    Public ReadOnly Property AbsoluteFilename As String Implements IDocument.AbsoluteFilename
        Get
            Return m_XDoc.FileName
        End Get
    End Property

    ''' <summary>
    ''' These properties are only stored and start at their defaults (Nothing, False, 0); nothing in
    ''' this class reads them.
    ''' </summary>
    Public Property Classname As String Implements IDocument.Classname
    Public Property IsConfirmed As Boolean Implements IDocument.IsConfirmed
    Public Property ParentFolderID As Long Implements IDocument.ParentFolderID
    Public Property SequenceNumber As Long Implements IDocument.SequenceNumber
    Public Property IsCut As Boolean Implements IDocument.IsCut
    Public Property IsCopied As Boolean Implements IDocument.IsCopied
    Public Property Tag As Object Implements Galtarix.Transformation.IBatchTreeItem.Tag

    Public ReadOnly Property KeyValuePairs As IKeyValuePairCollection Implements IDocument.KeyValuePairs
        Get
            ' These four set-related members return Nothing rather than empty objects, so callers
            ' going through IDocument have to check for Nothing before using them.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Pages As Galtarix.Transformation.IPageCollection Implements IDocument.Pages
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ParentFolderInfo As Galtarix.Transformation.FolderInfo Implements IDocument.ParentFolderInfo
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property OwnerDocumentSet As IDocumentSet Implements IDocument.OwnerDocumentSet
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property XDocument As CscXDocument Implements IDocument.XDocument
        Get
            Return m_XDoc
        End Get
    End Property

    Public ReadOnly Property IsDocumentLoaded As Boolean Implements IDocument.IsDocumentLoaded
        Get
            ' Always True: the XDoc object is held for the instance's whole lifetime and is never
            ' released here.
            Return True
        End Get
    End Property

    ''' <summary>The XDoc's changes are the document's: one flag, as a document of a set has while its XDoc is loaded (the designer's lists keep it loaded).</summary>
    Public ReadOnly Property XDocModified As Boolean Implements IDocument.XDocModified
        Get
            Return m_Modified
        End Get
    End Property

    Public ReadOnly Property Modified As Boolean Implements IDocument.Modified
        Get
            Return m_Modified
        End Get
    End Property

    Public ReadOnly Property IsProtectedDocument As Boolean Implements IDocument.IsProtectedDocument
        Get
            Return False
        End Get
    End Property

    ''' <summary>True once the document's file is gone.</summary>
    Public ReadOnly Property IsDeleted As Boolean Implements IDocument.IsDeleted
        Get
            ' Checked against the disk on every read, so it turns True as soon as the file is
            ' removed, even though the XDoc is still held in memory.
            Return Not System.IO.File.Exists(m_XDoc.FileName)
        End Get
    End Property

    ''' <summary>
    ''' Does nothing; the given XDoc is ignored.
    ''' </summary>
    Public Sub UpdateMetaData(ByVal xDocument As CscXDocument) Implements IDocument.UpdateMetaData
    End Sub

    Public Sub SetModified(ByVal newVal As Boolean) Implements IDocument.SetModified
        m_Modified = newVal
    End Sub

    Public Sub SetXDocModified(ByVal newVal As Boolean) Implements IDocument.SetXDocModified
        ' Forwards to SetModified, so marking the XDoc as changed also marks the document as
        ' modified.
        SetModified(newVal)
    End Sub

    ''' <summary>The designer's lists keep the XDoc; its page images are let go.</summary>
    Public Sub UnloadDocument(Optional ByVal force As Boolean = False) Implements IDocument.UnloadDocument
        ' The force argument has no effect, and m_XDoc and m_Modified are kept.
        m_XDoc.CDoc.UnloadImages()
    End Sub

    Public Function GetSourceFiles(ByVal includeImages As Boolean, ByVal includeBitonalImages As Boolean) As Dictionary(Of String, List(Of IPageInfo)) Implements IDocument.GetSourceFiles
        ' A new empty dictionary whatever the flags are, so the document reports no source files.
        Return New Dictionary(Of String, List(Of IPageInfo))
    End Function

    Public Function GetChildNodes() As ICollection(Of Galtarix.Transformation.IBatchTreeItem) Implements Galtarix.Transformation.IBatchTreeItem.GetChildNodes
        ' A leaf of the tree: each call returns a new empty list, so a caller that adds to it
        ' changes nothing here.
        Return New List(Of Galtarix.Transformation.IBatchTreeItem)
    End Function

    Public Function RecursiveAnyPropertyEquals(Of TProperty)(ByVal propertyLambda As System.Linq.Expressions.Expression(Of Func(Of TProperty)), ByVal value As TProperty) As Boolean Implements Galtarix.Transformation.IBatchTreeItem.RecursiveAnyPropertyEquals
        ' With no child nodes, the recursive search always returns False and the recursive set
        ' below changes nothing.
        Return False
    End Function

    Public Sub RecursiveSetProperty(Of TProperty)(ByVal propertyLambda As System.Linq.Expressions.Expression(Of Func(Of TProperty)), ByVal value As TProperty) Implements Galtarix.Transformation.IBatchTreeItem.RecursiveSetProperty
    End Sub

    ''' <summary>The file of the XDoc with its full path.</summary>
    Public ReadOnly Property FullFilename As String Implements IDocumentFile.FileName
        Get
            ' The full path, the same value as AbsoluteFilename, unlike Filename, which has no
            ' folder.
            Return m_XDoc.FileName
        End Get
    End Property

    ''' <summary>Where the XDoc was trained from a training folder: the conflict and error files beside it.</summary>
    Private ReadOnly Property TrainingFiles As Galtarix.Transformation.ExtractionTrainingFiles
        Get
            ' The path goes in as a lambda that reads m_XDoc.FileName only when it is invoked, so
            ' it sees the XDoc's file name at that time rather than at construction.
            If m_TrainingFiles Is Nothing Then m_TrainingFiles = New Galtarix.Transformation.ExtractionTrainingFiles(Function() m_XDoc.FileName, Nothing)
            Return m_TrainingFiles
        End Get
    End Property

    ''' <summary>
    ''' Each conflict and error member below goes through TrainingFiles, so the first call of any of
    ''' them creates the object.
    ''' </summary>
    Public Property ExtractionTrainingConflictsFile As String Implements IDocument.ExtractionTrainingConflictsFile
        Get
            Return TrainingFiles.ConflictsFile
        End Get
        Set(ByVal value As String)
            TrainingFiles.ConflictsFile = value
        End Set
    End Property

    Public Property ExtractionTrainingConflicts As String Implements IDocument.ExtractionTrainingConflicts
        Get
            Return TrainingFiles.Conflicts
        End Get
        Set(ByVal value As String)
            TrainingFiles.Conflicts = value
        End Set
    End Property

    Public ReadOnly Property ExtractionTrainingConflictInSynch As Boolean Implements IDocument.ExtractionTrainingConflictInSynch
        Get
            Return TrainingFiles.ConflictInSynch
        End Get
    End Property

    Public ReadOnly Property HasExtractionTrainingConflict As Boolean Implements IDocument.HasExtractionTrainingConflict
        Get
            Return TrainingFiles.HasConflict
        End Get
    End Property

    Public Sub ReadConflictFile(ByVal forceRead As Boolean) Implements IDocument.ReadConflictFile
        ' forceRead is passed through unchanged.
        TrainingFiles.ReadConflictFile(forceRead)
    End Sub

    Public Sub ReadErrorFile(ByVal forceRead As Boolean) Implements IDocument.ReadErrorFile
        TrainingFiles.ReadErrorFile(forceRead)
    End Sub

    Public Sub ClearConflictsAndErrors() Implements IDocument.ClearConflictsAndErrors
        TrainingFiles.ClearConflictsAndErrors()
    End Sub

    ''' <summary>An XDoc of the designer's lists is of its own kind.</summary>
    Public ReadOnly Property DocType As Galtarix.Transformation.Shared.DocumentType Implements IDocument.DocType
        Get
            Return Galtarix.Transformation.Shared.DocumentType.XDocument
        End Get
    End Property

    ''' <summary>
    ''' Empty: disposing releases neither the XDoc nor its images, and the instance can still be
    ''' used afterwards.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
