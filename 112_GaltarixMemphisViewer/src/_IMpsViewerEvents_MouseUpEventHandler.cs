/*
 * Delegate signature taking a sender and a MouseUp argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_MouseUpEventHandler(object sender, _IMpsViewerEvents_MouseUpEvent e);
}
