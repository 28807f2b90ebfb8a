' Checks that AnnotationProvider moves notes between a CscXDocument and the viewer it is given.
' Document builds a two-page document with blank PNG pages in a per-test temp folder and one note
' at (10, 20) on each page. SyncXDocToViewer loads one page's notes into the viewer. The
' provider's Add, Move, navigation and Hide/Show calls then act on the viewer's list.
' SyncViewerToXDoc writes that list back. When given True, the saved .xdc file holds the changes,
' as the first test reads back from disk.
Imports System.Drawing.Imaging
Imports System.IO
Imports Galtarix.Annotations.Components
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Viewer

Public Class AnnotationProviderTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder. Dispose deletes it recursively, together with the
    ''' pages and the saved .xdc.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "galtarix-annotations-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _viewer As New AxMpsViewer()
    Private ReadOnly _provider As New AnnotationProvider()

    Public Sub New()
        Directory.CreateDirectory(_folder)
        ' The provider needs its viewer before any sync or annotation call.
        _provider.Viewer = _viewer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _provider.Dispose()
        _viewer.Dispose()
        Directory.Delete(_folder, True)
    End Sub

    ''' <summary>A document of two pages with a note on each.</summary>
    Private Function Document() As CscXDocument
        Dim doc As New CscXDocumentClass()
        For Each name As String In {"page1.png", "page2.png"}
            Dim file As String = Path.Combine(_folder, name)
            Using page As New Bitmap(400, 300)
                page.Save(file, ImageFormat.Png)
            End Using
            doc.CDoc.SourceFiles.AppendFile(file, "TIFF")
        Next
        doc.FileName = Path.Combine(_folder, "invoice.xdc")
        For Each pageIndex As Integer In {0, 1}
            Dim note As New CscXDocAnnotationClass()
            note.PageIndex = pageIndex
            ' The tests assert on these texts, "Note on page 0" and "Note on page 1".
            note.Text = "Note on page " & pageIndex
            note.Left = 10
            note.Top = 20
            doc.Annotations.Add(note)
        Next
        Return doc
    End Function

    <Fact>
    Public Sub AnnotationsAddedAndMovedInTheViewer_AreSavedBackToTheXDoc()
        Dim doc As CscXDocument = Document()
        _provider.SyncXDocToViewer(doc, 1, True)

        ' The viewer is showing page 1, so the new note gets page index 1. The returned index is
        ' what MoveAnnotation takes.
        Dim added As Integer = _provider.AddAnnotation("Check the total", 100, 50, "Anna", "2024-05-02T10:00:00.0000000Z")
        _provider.MoveAnnotation(New Size(5, 10), added)
        _provider.SyncViewerToXDoc(True)

        Dim loaded As New CscXDocumentClass()
        loaded.Load(doc.FileName)
        Dim notes = Enumerable.Range(0, loaded.Annotations.Count).Select(Function(i) loaded.Annotations.ItemByIndex(i)).ToList()
        Assert.Equal({"Note on page 0", "Note on page 1", "Check the total"}, notes.Select(Function(n) n.Text).ToArray())
        Dim note As CscXDocAnnotation = notes(2)
        ' The move adds (5, 10) to (100, 50), which gives (105, 60).
        Assert.Equal({1, 105, 60}, {note.PageIndex, note.Left, note.Top})
        Assert.Equal("Anna", note.Author)
    End Sub

    <Fact>
    Public Sub APageShowsOnlyItsOwnNotes_AndNotesRemovedFromItLeaveTheOtherPages()
        Dim doc As CscXDocument = Document()
        _provider.SyncXDocToViewer(doc, 0, True)
        Assert.Equal("Note on page 0", _viewer.Annotations(0).AnnotationText)
        ' Only page 0's note is loaded. Page 1's note stays in the document.
        Assert.Equal(1, _viewer.Annotations.Count)

        _viewer.Annotations.Remove(0)
        ' Syncing drops from the document only the notes missing from the viewer's page, so page
        ' 1's note survives.
        _provider.SyncViewerToXDoc(False)

        Assert.Equal(1, doc.Annotations.Count)
        Assert.Equal("Note on page 1", doc.Annotations.ItemByIndex(0).Text)
    End Sub

    <Fact>
    Public Sub MovingToTheNextOrPreviousNote_WrapsAround_AndHidingHidesAll()
        Dim doc As CscXDocument = Document()
        _provider.SyncXDocToViewer(doc, 0, True)
        _provider.AddAnnotation("second", 50, 50, "", "")
        _provider.AddAnnotation("third", 90, 90, "", "")

        ' The viewer holds the page 0 note, "second" and "third" at indexes 0 to 2. Next from 2
        ' wraps to 0, and previous from 0 wraps to 2.
        Assert.Equal(0, _provider.MoveToNextAnnotation(2))
        Assert.Equal(2, _provider.MoveToPreviousAnnotation(0))
        ' With no index given, the move starts from the note the last call reached (2), which
        ' gives 1. That note alone is then selected.
        Assert.Equal(1, _provider.MoveToPreviousAnnotation())
        Assert.True(_viewer.Annotations(1).Selected)
        Assert.Equal(1, _viewer.Annotations.SelectedCount)

        _provider.HideAll()
        ' The point (55, 55) lies on "second" at (50, 50). It finds nothing while hidden and index
        ' 1 once shown again.
        Assert.Equal(-1, _viewer.GetAnnotationAt(55, 55))
        _provider.ShowAll()
        Assert.Equal(1, _viewer.GetAnnotationAt(55, 55))
    End Sub

    <Fact>
    Public Sub MovingFromAGivenNote_OnAPageWithoutNotes_FindsNone()
        Dim doc As CscXDocument = Document()
        _provider.SyncXDocToViewer(doc, 0, True)
        _viewer.Annotations.Remove(0)

        ' After the page's only note is removed, both directions from index 0 return -1.
        Assert.Equal(-1, _provider.MoveToPreviousAnnotation(0))
        Assert.Equal(-1, _provider.MoveToNextAnnotation(0))
    End Sub

End Class
