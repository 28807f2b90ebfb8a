/*
 * Declares a COM dual interface that steers the validation document viewer. It can zoom to a
 * rectangle given as x, y, width and height, zoom in or out, and show a page by index.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("F65B4EBC-2333-4E1A-8DDF-72CCBDDBA2E8")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationDocViewer
    {
        [DispId(1)]
        void ZoomToRectangle([In] int x, [In] int y, [In] int Width, [In] int Height);
        [DispId(2)]
        void ZoomIn();
        [DispId(3)]
        void ZoomOut();
        [DispId(4)]
        void DisplayPage([In] int PageIndex);
    }
}
