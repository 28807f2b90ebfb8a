/*
 * Mirrors MouseEnter: the entry coordinates and a writable handled flag.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_MouseEnterEventHandler([In] int x, [In] int y, ref bool bHandled);
}
