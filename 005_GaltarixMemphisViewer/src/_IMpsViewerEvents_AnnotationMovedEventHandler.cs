/*
 * Mirrors AnnotationMoved, with the annotation index and a writable cancel flag.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_AnnotationMovedEventHandler([In] int AnnIndex, ref bool bCancel);
}
