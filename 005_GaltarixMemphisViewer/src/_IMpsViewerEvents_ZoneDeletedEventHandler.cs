/*
 * Mirrors ZoneDeleted, whose ref cancel flag is returned to the caller.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_ZoneDeletedEventHandler([In] int ZoneIndex, ref bool bCancel);
}
