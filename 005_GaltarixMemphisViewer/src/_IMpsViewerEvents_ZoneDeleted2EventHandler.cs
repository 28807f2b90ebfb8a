/*
 * Mirrors ZoneDeleted2, which passes a zone index with no flag.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_ZoneDeleted2EventHandler([In] int ZoneIndex);
}
