/*
 * Dispatch-only interface through which the engine calls managed code with an XDocument under four
 * DispIds, matched by DispId rather than by member order, plus a delegate type for handlers of
 * AfterExtract.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[Guid("B161B60F-F8B5-466B-AD6E-2FF16521B5E8")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _ICscScriptClassEvents
	{
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(1)]
		void BeforeExtract([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc);
		
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(2)]
		void AfterExtract([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc);
		
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(3)]
		void Validated([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc);

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [DispId(4)]
        void AfterProcess([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc);
	}

    /// <summary>
    /// It has the same single XDocument parameter and marshalling as AfterExtract, so a handler of
    /// this type fits that call.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscScriptClassEvents_AfterExtractEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc);
}
