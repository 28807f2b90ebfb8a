/*
 * Delegate signature taking a sender and a MouseHover argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_MouseHoverEventHandler(object sender, _IMpsViewerEvents_MouseHoverEvent e);
}
