/*
 * Mirrors KeyUp. The key code is passed by ref, and the shift state is input only.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_KeyUpEventHandler(ref short KeyCode, [In] short Shift);
}
