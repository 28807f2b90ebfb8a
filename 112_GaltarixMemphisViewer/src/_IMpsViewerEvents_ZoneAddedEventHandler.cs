/*
 * Delegate signature taking a sender and a ZoneAdded argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_ZoneAddedEventHandler(object sender, _IMpsViewerEvents_ZoneAddedEvent e);
}
