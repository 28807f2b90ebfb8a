/*
 * Delegate signature taking a sender and an OffsetChanged argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_OffsetChangedEventHandler(object sender, _IMpsViewerEvents_OffsetChangedEvent e);
}
