/*
 * Delegate signature taking a sender and an AnnotationAdded argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_AnnotationAddedEventHandler(object sender, _IMpsViewerEvents_AnnotationAddedEvent e);
}
