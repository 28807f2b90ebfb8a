/*
 * Delegate signature taking a sender and a MouseDoubleClick argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_MouseDoubleClickEventHandler(object sender, _IMpsViewerEvents_MouseDoubleClickEvent e);
}
