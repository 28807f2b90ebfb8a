/*
 * Delegate signature taking a sender and a MouseEnter argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_MouseEnterEventHandler(object sender, _IMpsViewerEvents_MouseEnterEvent e);
}
