/*
 * Mirrors OffsetChanged, passing the two new offsets as input only.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_OffsetChangedEventHandler([In] int OffsetX, [In] int OffsetY);
}
