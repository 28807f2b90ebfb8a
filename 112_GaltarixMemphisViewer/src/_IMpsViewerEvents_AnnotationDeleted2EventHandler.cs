/*
 * Delegate signature taking a sender and an index-only AnnotationDeleted2 argument.
 */
namespace Galtarix.Memphis.Viewer
{
    public delegate void _IMpsViewerEvents_AnnotationDeleted2EventHandler(object sender, _IMpsViewerEvents_AnnotationDeleted2Event e);
}
