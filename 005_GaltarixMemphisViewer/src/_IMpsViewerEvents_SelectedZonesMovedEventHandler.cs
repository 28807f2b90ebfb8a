/*
 * Mirrors SelectedZonesMoved, an event that carries no arguments at all.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_SelectedZonesMovedEventHandler();
}
