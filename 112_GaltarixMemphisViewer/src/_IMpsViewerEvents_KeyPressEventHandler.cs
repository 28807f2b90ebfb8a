/*
 * Delegate signature taking a sender and a KeyPress argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_KeyPressEventHandler(object sender, _IMpsViewerEvents_KeyPressEvent e);
}
