/*
 * Maps a COM dispatch interface with two folder-field events, each paired with a delegate of the
 * same signature. Both take a CscXFolder and a CscXFolderField. Only BeforeExtract adds pSkip by
 * reference, which the handler can set and the caller reads back.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code
	[ComImport]
	[Guid("56A9A310-715F-40DE-84FE-D79369877B4E")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _ICscScriptFolderFieldEvents
	{
		/// <summary>
		/// pSkip is marshalled by reference, so a value the handler assigns is written back to the
		/// calling COM side when the call returns.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(1)]
		void BeforeExtract([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)]CscXFolderField pField, ref bool pSkip);
		
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(2)]
		void AfterExtract([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)]CscXFolderField pField);
	}

    [ComVisible(false)]
    public delegate void _ICscScriptFolderFieldEvents_BeforeExtractEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)]CscXFolderField pField, ref bool pSkip);

    [ComVisible(false)]
    public delegate void _ICscScriptFolderFieldEvents_AfterExtractEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)]CscXFolderField pField);

	#endregion
}
