' Part of a Windows Forms user control that works with lists of project documents. This part
' declares the delegate signatures for the control's events, plus enums for folder icons,
' selection sources and view modes. It also holds two members. One checks whether an extraction
' training document has a conflict file beside it. The other passes the import dialog's PDF-unload
' notice on to the control's own listeners.
Option Strict Off
Option Explicit On

Imports Galtarix.Cascade.AFC.CscUtility
Imports Galtarix.ProjectExtension
Imports System.IO
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.FR
Imports Galtarix.Shared
Imports Galtarix.Mailroom
Imports Galtarix.Validation


Partial Friend Class ctlFileLists
    Inherits System.Windows.Forms.UserControl

#Region "Delegates"
    Public Delegate Sub CreateClassAndTableLocatorEventHandler(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument)
    Public Delegate Sub ProjectChangedEventHandler()
    Public Delegate Sub UpdateStatusBarPanel2EventHandler(ByVal strText As String)
    Public Delegate Sub ReadDocNodeEventHandler(ByVal oXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo, ByVal ProfileId As Integer)
    Public Delegate Sub DisplayDocNodeEventHandler(ByVal oDocNode As Galtarix.Cascade.Project.CscDocNode, ByVal MakeDocViewerVisible As Boolean)
    Public Delegate Sub DisplayDocNodePageEventHandler(ByVal oDocNode As Galtarix.Cascade.Project.CscDocNode, ByVal PageIndex As Integer, ByVal MakeDocViewerVisible As Boolean)
    Public Delegate Sub DisplayClassNameEventHandler(ByVal ClassName As String, ByVal ClassID As Integer)
    Public Delegate Sub DocNodeCaretChangedToFolderEventHandler(ByVal oXFolder As Galtarix.Cascade.XDoc.CscXFolder)
    Public Delegate Sub DocNodeCaretChangedEventHandler(ByVal Index As Integer, ByVal Count As Integer, ByVal DocNode As Galtarix.Cascade.Project.CscDocNode, ByVal SkipDocRefresh As Boolean)
    Public Delegate Sub DocNodePageCaretChangedEventHandler(ByVal PageIndex As Integer)
    Public Delegate Sub LearnSetModifiedEventHandler(ByVal ClassId As Integer)
    Public Delegate Sub LearnSetChangedEventHandler(ByVal nLearnDocCount As Integer)
    Public Delegate Sub ShowOpenTestFolderEventHandler()
    Public Delegate Sub PerformAutoFolderingEventHandler()
    ''' <summary>
    ''' EditResult is passed ByRef so that a handler can write the edit outcome back to the code
    ''' that raised the event.
    ''' </summary>
    Public Delegate Sub EditNewSamplesDocumentEventHandler(ByVal oDocNode As CscDocNode, ByVal bAllowDelete As Boolean, ByRef EditResult As dlgEditDocument.EditResult)
    Public Delegate Sub EditExtractionTrainingDocumentEventHandler(ByVal oDocNode As CscDocNode, ByVal bAllowDelete As Boolean, ByRef EditResult As dlgEditDocument.EditResult)
    Public Delegate Sub ExtractionSampleDocCountChangedEventHandler()
    Public Delegate Sub DocViewerSourceChangedEventHandler(ByVal Source As modMain.DocViewerSource)
    Public Delegate Sub NewViewSelectedEventHandler(ByVal Index As Integer)
    Public Delegate Sub UnloadPDFEventHandler()

#End Region

#Region "Enums"
    ''' <summary>
    ''' The values read as two bits: 1 marks the default folder and 2 marks an excluded one, so
    ''' FolderIconExcludedDefault (3) is both at once.
    ''' </summary>
    Public Enum eFolderIcon As Integer
        FolderIconNormal = 0
        FolderIconDefault = 1
        FolderIconExcluded = 2
        FolderIconExcludedDefault = 3
    End Enum

    Public Enum eSelectionSource As Integer
        SelectionSourceBenchmark = 0
        SelectionSourceXDocFilter = 1
        SelectionSourceImgClustering = 2
    End Enum

    Public Enum eViewMode As Integer
        Document = 0
        Batch = 1
    End Enum
#End Region


#Region "Members"
#End Region

#Region "ThreadDelegates"
#End Region


#Region "Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns True when a file exists that is named like the training document's file but with its
    ''' extension replaced by "conflict.xml". DocListIndex is used directly as the position in the
    ''' extraction training set's root subnodes.
    ''' </summary>
    Private Function HasConflicts(ByVal DocListIndex As Integer) As Boolean
        Dim docNodes As CscDocNodes
        Dim docNode As CscDocNode
        Dim filePath As String
        Dim conflictFromFile As String

        docNodes = m_ExtractionTrainingFDS.RootDoc.Subnodes
        docNode = docNodes.ItemByIndex(DocListIndex)

        filePath = GetPathFromDocNode(docNode)
        ' For example, "C:\Docs\inv1.xdc" becomes "C:\Docs\inv1.conflict.xml". A path with no
        ' extension gets ".conflict.xml" appended. A Nothing path gives Nothing, which File.Exists
        ' reports as False.
        conflictFromFile = Path.ChangeExtension(filePath, "conflict.xml")
        HasConflicts = File.Exists(conflictFromFile)
    End Function

    ''' <summary>
    ''' Relays the import dialog's UnloadPDF event unchanged, so subscribers to this control receive
    ''' it without referencing the dialog.
    ''' </summary>
    Private Sub m_oDlgImport_UnloadPDF() Handles m_oDlgImport.UnloadPDF
        RaiseEvent UnloadPDF()
    End Sub

#End Region

End Class
