' Collects the anchor candidates that several finders and a locator's alternatives produce, and
' draws them as viewer zones. The Add… methods wrap each result in a GraphicItem with a running id
' and the image offset. FilterOutEquals can then drop duplicates. Update replaces every zone this
' drawer appended earlier with one bordered zone per item and refreshes the viewer. Clear empties
' the list and removes the drawn zones, but does not refresh.
Imports Galtarix.Cascade.Forms
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.Viewer

''' <summary>
''' Shows the anchor candidates of the finders as zones of a viewer: the candidates are collected first
''' (AddResultsFrom…, AddLocatorAlternatives) and drawn by Update, which replaces the zones it drew before.
''' The selected candidate is drawn in SelectedColor.
''' </summary>
Public Class AnchorDrawer
    Public Shared ReadOnly DefaultAnchorColor As UInteger = Convert.ToUInt32(RGB(255, 0, 0))

    Private ReadOnly _viewer As AxMpsViewer
    ''' <summary>
    ''' Holds only the zones this drawer appended, so RemoveDrawn removes those and leaves any other
    ''' zone of the viewer in place.
    ''' </summary>
    Private ReadOnly _drawn As New List(Of MpsSelectionZone)
    ''' <summary>
    ''' Not reset by Clear, so ids stay unique across clears. Because ids start at 0, a
    ''' SelectedItemId of -1 matches no item.
    ''' </summary>
    Private _nextId As Long

    Public Sub New(viewer As AxMpsViewer)
        _viewer = viewer
    End Sub

    Public ReadOnly Property Items As New List(Of GraphicItem)
    Public Property BorderWidth As Integer = 1
    Public Property Color As UInteger = DefaultAnchorColor
    Public Property SelectedColor As UInteger = Convert.ToUInt32(RGB(0, 160, 0))
    Public Property HideText As Boolean
    Public Property SelectedItemId As Long = -1

    Public Sub Clear()
        Items.Clear()
        SelectedItemId = -1
        RemoveDrawn()
    End Sub

    Private Sub Add(item As Object, offsetX As Integer, offsetY As Integer, Optional text As String = "")
        Dim graphicItem As New GraphicItem(_nextId, item, offsetX, offsetY)
        graphicItem.Text = text
        Items.Add(graphicItem)
        _nextId += 1
    End Sub

    Public Sub AddResultsFromLinePatternFinder(finder As CscLinePatternFinder, offsetX As Integer, offsetY As Integer)
        For i As Integer = 0 To finder.LinePatternCount - 1
            Add(finder.GetLinePattern(i), offsetX, offsetY)
        Next
    End Sub

    Public Sub AddResultsFromBoxFinder(finder As CscSolidBlackBoxFinder, offsetX As Integer, offsetY As Integer)
        For i As Integer = 0 To finder.BoxCount - 1
            Add(finder.GetBox(i), offsetX, offsetY)
        Next
    End Sub

    Public Sub AddResultsFromBlobFinder(finder As CscBlobFinder, offsetX As Integer, offsetY As Integer)
        For i As Integer = 0 To finder.TemplateMatchCount - 1
            Add(finder.GetTemplateMatch(i), offsetX, offsetY)
        Next
    End Sub

    Public Sub AddResultsFromTextFinder(finder As MpsTextFinder, offsetX As Integer, offsetY As Integer)
        For i As Integer = 0 To finder.TemplateMatchCount - 1
            Add(finder.GetTemplateMatch(i), offsetX, offsetY)
        Next
    End Sub

    ''' <summary>Alternatives below the threshold (in percent) are not shown.</summary>
    Public Sub AddLocatorAlternatives(alternatives As List(Of CscLocatorAlternative), offsetX As Integer, offsetY As Integer, threshold As Long)
        For Each alternative In alternatives
            ' Confidence is a fraction and threshold is in percent: 0.72 gives 72, which is shown
            ' at a threshold of 70 and hidden at 75.
            If alternative.Confidence * 100 >= threshold Then Add(alternative, offsetX, offsetY)
        Next
    End Sub

    ''' <summary>Removes candidates equal to an earlier one and gives how many were removed.</summary>
    Public Function FilterOutEquals() As Integer
        Dim removed As Integer = 0
        ' Walks backwards so that RemoveAt(i) never shifts an item not yet visited, and the first
        ' of equal items is kept; for A, B, A2 with A2 equal to A, only A2 goes and 1 is returned.
        For i As Integer = Items.Count - 1 To 1 Step -1
            For j As Integer = 0 To i - 1
                If Items(j).EqualsItem(Items(i)) Then
                    Items.RemoveAt(i)
                    removed += 1
                    Exit For
                End If
            Next
        Next
        Return removed
    End Function

    Public Sub Update()
        ' Without this, each Update would stack a second set of zones over the first.
        RemoveDrawn()
        For Each item In Items
            Dim r As Rectangle = item.Bounds
            Dim zone As MpsSelectionZone = _viewer.Zones.Append(r.Left, r.Top, r.Width, r.Height, If(HideText, "", item.ToString()))
            zone.BorderWidth = BorderWidth
            ' Only the item whose id equals SelectedItemId gets SelectedColor; all others get
            ' Color.
            zone.BorderColor = If(item.Id = SelectedItemId, SelectedColor, Color)
            zone.Transparent = True
            zone.Locked = True
            _drawn.Add(zone)
        Next
        _viewer.Refresh()
    End Sub

    Private Sub RemoveDrawn()
        For Each zone In _drawn
            ' Matches by reference and counts down so that Remove(i) does not skip a zone.
            For i As Integer = _viewer.Zones.Count - 1 To 0 Step -1
                If _viewer.Zones(i) Is zone Then _viewer.Zones.Remove(i)
            Next
        Next
        _drawn.Clear()
    End Sub
End Class
