/*
 * Mirrors MouseUp. Unlike MouseDown, it carries no shift state.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_MouseUpEventHandler([In] short Button, [In] int x, [In] int y, ref bool bHandled);
}
