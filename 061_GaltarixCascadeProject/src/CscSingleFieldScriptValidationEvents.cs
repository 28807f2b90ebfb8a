/*
 * Declares a one-method IDispatch event interface for validating a single field, together with a
 * delegate of the same signature.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[Guid("BC4695A0-F65B-4C75-AB76-477DC25E6C30")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _ICscSingleFieldScriptValidationEvents
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void Validate([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);
	}

	[ComVisible(false)]
	public delegate void _ICscSingleFieldScriptValidationEvents_ValidateEventHandler([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);
}
