/*
 * Delegate signature taking a sender and a ZoneMoved argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_ZoneMovedEventHandler(object sender, _IMpsViewerEvents_ZoneMovedEvent e);
}
