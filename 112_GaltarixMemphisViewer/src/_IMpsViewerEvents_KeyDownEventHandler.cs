/*
 * Delegate signature taking a sender and a KeyDown argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_KeyDownEventHandler(object sender, _IMpsViewerEvents_KeyDownEvent e);
}
