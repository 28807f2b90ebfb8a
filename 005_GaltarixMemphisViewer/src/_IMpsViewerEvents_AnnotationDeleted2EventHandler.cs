/*
 * Mirrors AnnotationDeleted2, which passes an index and nothing to write back.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_AnnotationDeleted2EventHandler([In] int AnnIndex);
}
