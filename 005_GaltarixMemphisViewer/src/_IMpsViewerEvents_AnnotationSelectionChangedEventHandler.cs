/*
 * Mirrors AnnotationSelectionChanged: the index, the new selected state and a writable cancel
 * flag.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_AnnotationSelectionChangedEventHandler([In] int AnnIndex, [In] bool bSelected, ref bool bCancel);
}
