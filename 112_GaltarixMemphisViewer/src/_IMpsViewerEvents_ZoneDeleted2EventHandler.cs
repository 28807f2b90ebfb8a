namespace Galtarix.Memphis.Viewer
{
    /// <summary>
    /// Delegate signature taking a sender and an index-only ZoneDeleted2 argument.
    /// </summary>
    public delegate void _IMpsViewerEvents_ZoneDeleted2EventHandler(object sender, _IMpsViewerEvents_ZoneDeleted2Event e);
}
