/*
 * Delegate signature taking a sender and a KeyUp argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_KeyUpEventHandler(object sender, _IMpsViewerEvents_KeyUpEvent e);
}
