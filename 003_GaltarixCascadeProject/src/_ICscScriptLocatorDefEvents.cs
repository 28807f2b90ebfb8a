/*
 * Maps a COM dispatch interface with a single LocateAlternatives method, which takes a
 * CscXDocument and a CscXDocField named pLocator, and pairs it with a delegate of the same
 * signature.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code
	/// <summary>
	/// Calls reach LocateAlternatives through IDispatch::Invoke with DispId 1, under the interface
	/// whose IID is this Guid.
	/// </summary>
	[ComImport]
	[Guid("C7AA9AB5-7BB9-4386-8038-89017BFC205A")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _ICscScriptLocatorDefEvents
	{
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(1)]
		void LocateAlternatives([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocField pLocator);
	}

    [ComVisible(false)]
    public delegate void _ICscScriptLocatorDefEvents_LocateAlternativesEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocField pLocator);

	#endregion
}
