/*
 * Mirrors the AnnotationAdded event, including its ref cancel flag, for managed subscribers.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_AnnotationAddedEventHandler([In] int AnnIndex, ref bool bCancel);
}
