/*
 * Declares a COM class, identified by its GUID, for a document viewer. Its extern calls go to the
 * component, which zooms the view in or out, zooms to a rectangle, or shows a given page. The
 * viewer itself holds the state between calls, such as the current zoom and page.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), ComImport, Guid("09DCC310-8CEC-4F65-95EC-1BABAD94250B")]
    public class CscScriptValidationDocViewerClass : ICscScriptValidationDocViewer, CscScriptValidationDocViewer
    {
        /// <summary>
        /// The rectangle is given as origin plus size, all as ints. The units and any checks belong
        /// to the component.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ZoomToRectangle(int x, int y, int Width, int Height);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ZoomIn();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void ZoomOut();
        /// <summary>
        /// No managed code checks the page index against the page count.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void DisplayPage(int PageIndex);
    }
}
