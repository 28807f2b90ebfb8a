/*
 * Delegate signature taking a sender and a MouseMove argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_MouseMoveEventHandler(object sender, _IMpsViewerEvents_MouseMoveEvent e);
}
