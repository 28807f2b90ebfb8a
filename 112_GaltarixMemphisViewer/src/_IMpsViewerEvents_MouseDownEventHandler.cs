/*
 * Delegate signature taking a sender and a MouseDown argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_MouseDownEventHandler(object sender, _IMpsViewerEvents_MouseDownEvent e);
}
