/*
 * Mirrors MouseMove: the zone and annotation indexes, the coordinates, the tool type and a
 * writable handled flag.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_MouseMoveEventHandler([In] int ZoneIndex, [In] int AnnIndex, [In] int x, [In] int y, [In] MpsToolType ToolType, ref bool bHandled);
}
