''' <summary>
''' Callbacks registered through IDocumentViewer.SetViewerObserver. Every zone callback passes the
''' index of the zone it concerns, and ViewerPageChanged passes the current page and the page count.
''' </summary>
Public Interface IViewerObserver
    ''' <summary>
    ''' Informs the observer that the image has been changed.
    ''' </summary>
    Sub ViewerImageChanged()

    ''' <summary>
    ''' Informs the observer that the page has been changed.
    ''' </summary>
    Sub ViewerPageChanged(CurrentPage As Integer, PageCount As Integer)

    ''' <summary>
    ''' Informs the observer that a zone has been added.
    ''' </summary>
    ''' <param name="ZoneIndex">The zone index.</param>
    Sub ViewerZoneAdded(ZoneIndex As Integer)

    ''' <summary>
    ''' Informs the observer that a zone has been moved.
    ''' </summary>
    ''' <param name="ZoneIndex">The zone index.</param>
    Sub ViewerZoneMoved(ZoneIndex As Integer)

    ''' <summary>
    ''' Informs the observer that a zone has been resized.
    ''' </summary>
    ''' <param name="ZoneIndex">The zone index.</param>
    Sub ViewerZoneResized(ZoneIndex As Integer)

    ''' <summary>
    ''' Informs the observer that a zone has been deleted.
    ''' </summary>
    ''' <param name="ZoneIndex">The zone index.</param>
    Sub ViewerZoneDeleted(ZoneIndex As Integer)

    ''' <summary>
    ''' Informs the observer that a zone has been selected.
    ''' </summary>
    ''' <param name="ZoneIndex">The zone index.</param>
    ''' <param name="bSelected">The boolean to show the selected object.</param>
    Sub ViewerZoneSelected(ZoneIndex As Integer, bSelected As [Boolean])
End Interface
