/*
 * Mirrors ZoneSelectionChanged: the index, the new selected state and a writable cancel flag.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_ZoneSelectionChangedEventHandler([In] int ZoneIndex, [In] bool bSelected, ref bool bCancel);
}
