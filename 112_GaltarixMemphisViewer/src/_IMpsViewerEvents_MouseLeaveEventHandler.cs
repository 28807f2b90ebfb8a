/*
 * Delegate signature taking a sender and a MouseLeave argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_MouseLeaveEventHandler(object sender, _IMpsViewerEvents_MouseLeaveEvent e);
}
