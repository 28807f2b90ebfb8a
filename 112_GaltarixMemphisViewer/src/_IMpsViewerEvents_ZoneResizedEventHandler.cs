/*
 * Delegate signature taking a sender and a ZoneResized argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_ZoneResizedEventHandler(object sender, _IMpsViewerEvents_ZoneResizedEvent e);
}
