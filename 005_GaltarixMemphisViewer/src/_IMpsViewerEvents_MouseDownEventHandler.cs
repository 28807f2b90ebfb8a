/*
 * Mirrors MouseDown: the button, the coordinates, the shift state and a handled flag that is
 * returned to the caller.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_MouseDownEventHandler([In] short Button, [In] int x, [In] int y, [In] bool vbShiftPressed, ref bool bHandled);
}
