/*
 * Declares the IDispatch event interface of a script verification form, plus one delegate type per
 * event method. Calls on a ComImport dispatch interface are resolved by dispatch identifier, so
 * each DispId has to keep the number used by the COM side. Each delegate repeats one method's
 * parameter list in the same order and with the same marshaling, so a managed handler can match
 * exactly one event.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[Guid("954249A0-01FC-11DF-8A39-0800200C9A66")]
	public interface _ICscScriptVerificationFormEvents
	{
		/// <summary>
		/// InternalCall means these methods have no managed body; the runtime forwards each call
		/// through the COM object using the DispId given with it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void BeforeFieldGetFocus([MarshalAs(UnmanagedType.BStr)] string LastFocusField, [MarshalAs(UnmanagedType.BStr)] ref string NextFocusField, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		void DocumentLoaded([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		void AfterFieldConfirmed([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		void AfterFieldChanged([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		void FieldGotFocus([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
	}

	[ComVisible(false)]
	public delegate void _ICscScriptVerificationFormEvents_AfterFieldChangedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

	[ComVisible(false)]
	public delegate void _ICscScriptVerificationFormEvents_AfterFieldConfirmedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

	/// <summary>
	/// Only this delegate in the file has a ref parameter, matching BeforeFieldGetFocus, so an
	/// assignment to NextFocusField inside the handler is visible to the invoker.
	/// </summary>
	[ComVisible(false)]
	public delegate void _ICscScriptVerificationFormEvents_BeforeFieldGetFocusEventHandler([MarshalAs(UnmanagedType.BStr)] string LastFocusField, [MarshalAs(UnmanagedType.BStr)] ref string NextFocusField, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

	[ComVisible(false)]
	public delegate void _ICscScriptVerificationFormEvents_DocumentLoadedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

	[ComVisible(false)]
	public delegate void _ICscScriptVerificationFormEvents_FieldGotFocusEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
}
