/*
 * Delegate signature taking a sender and a ZoneSelectionChanged argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_ZoneSelectionChangedEventHandler(object sender, _IMpsViewerEvents_ZoneSelectionChangedEvent e);
}
