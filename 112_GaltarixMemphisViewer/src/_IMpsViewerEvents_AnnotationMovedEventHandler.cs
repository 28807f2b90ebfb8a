/*
 * Delegate signature taking a sender and an AnnotationMoved argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_AnnotationMovedEventHandler(object sender, _IMpsViewerEvents_AnnotationMovedEvent e);
}
