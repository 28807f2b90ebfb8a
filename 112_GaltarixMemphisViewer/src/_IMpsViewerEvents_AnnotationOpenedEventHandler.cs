/*
 * Delegate signature taking a sender and an AnnotationOpened argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_AnnotationOpenedEventHandler(object sender, _IMpsViewerEvents_AnnotationOpenedEvent e);
}
