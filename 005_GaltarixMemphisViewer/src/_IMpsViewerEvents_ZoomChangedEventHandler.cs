/*
 * Mirrors ZoomChanged, which carries no arguments, not even the new zoom value.
 */
namespace Galtarix.Memphis.Viewer
{
    using System.Runtime.InteropServices;

    [ComVisible(false)]
    public delegate void _IMpsViewerEvents_ZoomChangedEventHandler();
}
