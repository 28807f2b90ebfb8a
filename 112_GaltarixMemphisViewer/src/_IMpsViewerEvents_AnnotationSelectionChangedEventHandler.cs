/*
 * Delegate signature taking a sender and an AnnotationSelectionChanged argument object.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_AnnotationSelectionChangedEventHandler(object sender, _IMpsViewerEvents_AnnotationSelectionChangedEvent e);
}
