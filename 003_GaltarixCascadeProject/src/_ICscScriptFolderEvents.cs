/*
 * Maps a COM dispatch interface with three folder-level events, each taking one CscXFolder, and
 * pairs every method with a delegate of the same signature. No method has a by-reference
 * parameter, so a handler returns nothing to the caller through its arguments.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code
	/// <summary>
	/// The Guid is the IID requested when a COM object is cast to this interface. Each DispId
	/// selects the member that IDispatch::Invoke calls, so neither can be changed on this side
	/// alone.
	/// </summary>
	[ComImport]
	[Guid("58204153-38E7-4088-874F-1CAB750E90FD")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _ICscScriptFolderEvents
	{
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(1)]
		void BeforeExtract([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder);
		
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(2)]
		void AfterExtract([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder);
		
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(3)]
		void Validated([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder);
	}

    [ComVisible(false)]
    public delegate void _ICscScriptFolderEvents_BeforeExtractEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder);

    [ComVisible(false)]
    public delegate void _ICscScriptFolderEvents_AfterExtractEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder);

    [ComVisible(false)]
    public delegate void _ICscScriptFolderEvents_ValidatedEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder);

	#endregion
}
