/*
 * Declares a dispatch-only COM event interface for script application notices. These cover a
 * custom menu about to drop down or being clicked, script initialization and deinitialization, and
 * batch initialization with the root folder. They also cover annotations saved or created on a
 * document, identified by index. The menu calls carry folder, document and page indexes as
 * context.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("8797FAE3-529F-62ED-2B50-D7561E02ADDB")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _ICscScriptApplicationEvents
    {
        /// <summary>
        /// bDisableMenuItem is by reference, and the caller reads back whatever value the handler
        /// leaves for this menu.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void BeforeCustomMenuDropDown([MarshalAs(UnmanagedType.BStr)] string MenuName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, int DocIndex, int PageIndex, ref bool bDisableMenuItem);
        /// <summary>
        /// bDocSelected comes in by value, while bMustRefreshUI is by reference so the handler can
        /// report back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void CustomMenuClicked([MarshalAs(UnmanagedType.BStr)] string MenuName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, int DocIndex, int PageIndex, bool bDocSelected, ref bool bMustRefreshUI);
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitializeScript();
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void DeinitializeScript();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        void InitializeBatch([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        void AnnotationSaved([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int AnnIndex);
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AnnotationCreated([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int AnnIndex);
    }
}
