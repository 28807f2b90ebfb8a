/*
 * Mirrors KeyDown. The key code is passed by ref, so a handler can replace it.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_KeyDownEventHandler(ref short KeyCode, [In] short Shift);
}
