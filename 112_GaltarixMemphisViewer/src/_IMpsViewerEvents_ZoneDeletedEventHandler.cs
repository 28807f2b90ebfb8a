/*
 * Delegate signature taking a sender and a ZoneDeleted argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_ZoneDeletedEventHandler(object sender, _IMpsViewerEvents_ZoneDeletedEvent e);
}
