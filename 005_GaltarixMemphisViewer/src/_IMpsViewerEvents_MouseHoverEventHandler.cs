/*
 * Mirrors MouseHover, which carries only a writable handled flag.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_MouseHoverEventHandler(ref bool bHandled);
}
