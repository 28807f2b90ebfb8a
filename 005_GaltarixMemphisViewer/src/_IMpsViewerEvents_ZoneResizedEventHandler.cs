/*
 * Mirrors ZoneResized, with the zone index and a writable cancel flag.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_ZoneResizedEventHandler([In] int ZoneIndex, ref bool bCancel);
}
