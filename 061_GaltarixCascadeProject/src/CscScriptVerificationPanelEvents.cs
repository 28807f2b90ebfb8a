/*
 * Declares the IDispatch event interface of a script verification panel and one delegate per event
 * method. These events carry a folder and a folder field rather than a document, numbered by
 * DispIds one to four. The delegates copy each method's parameters and marshaling, and because
 * every argument is passed by value, nothing flows back to the caller through them.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// The Guid identifies the COM interface, and the runtime uses it to match this declaration to
	/// the dispinterface the COM object exposes, so it must stay unchanged.
	/// </summary>
	[ComImport]
	[Guid("5EE0FAD1-BB37-4068-A788-2992BF1D7286")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _ICscScriptVerificationPanelEvents
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void FolderLoaded([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		void AfterFieldConfirmed([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolderField pField);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		void AfterFieldChanged([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolderField pField);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		void FieldGotFocus([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolderField pField);
	}

	[ComVisible(false)]
	public delegate void _ICscScriptVerificationPanelEvents_AfterFieldChangedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolderField pField);

	[ComVisible(false)]
	public delegate void _ICscScriptVerificationPanelEvents_AfterFieldConfirmedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolderField pField);

	[ComVisible(false)]
	public delegate void _ICscScriptVerificationPanelEvents_FieldGotFocusEventHandler([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolderField pField);

	[ComVisible(false)]
	public delegate void _ICscScriptVerificationPanelEvents_FolderLoadedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder);
}
