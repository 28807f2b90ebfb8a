/*
 * Delegate signature taking a sender and an AnnotationDeleted argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_AnnotationDeletedEventHandler(object sender, _IMpsViewerEvents_AnnotationDeletedEvent e);
}
