/*
 * Declares a COM class, identified by its GUID, for a verification document viewer. It has the
 * same four calls and dispatch IDs as the validation viewer: zoom to a rectangle, zoom in, zoom
 * out, and show a page. The component keeps the view state between calls.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("C98FAD30-06C3-11DF-8A39-0800200C9A66"), TypeLibType((short) 2)]
    public class CscScriptVerificationDocViewerClass : ICscScriptVerificationDocViewer, CscScriptVerificationDocViewer
    {
        /// <summary>
        /// The rectangle is an origin plus width and height, all ints. The units and any checks are
        /// the component's.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void ZoomToRectangle(int x, int y, int Width, int Height);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ZoomIn();
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ZoomOut();
        /// <summary>
        /// No managed code checks the page index against the document's page count.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void DisplayPage(int PageIndex);
    }
}
