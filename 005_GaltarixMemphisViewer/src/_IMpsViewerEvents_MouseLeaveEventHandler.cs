/*
 * Mirrors MouseLeave, which carries only a writable handled flag.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_MouseLeaveEventHandler(ref bool bHandled);
}
