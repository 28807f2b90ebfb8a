/*
 * Maps a COM dispatch interface for formatting a field's text, plus a delegate for each of its
 * three methods. Each method takes FieldText by value and returns FormattedText, ErrDescription
 * and ValidFormat by reference. The double and date variants also return a converted value and a
 * flag. Every output is by reference, so a handler reports its result by assigning those
 * parameters rather than through a return value.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code
	/// <summary>
	/// Members are called through IDispatch::Invoke by DispId, under the IID given by this Guid, so
	/// both must stay as the COM side defines them.
	/// </summary>
	[ComImport]
	[Guid("31D2C86D-126C-45DB-B0AB-0D0FB3DD1FD7")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _ICscScriptFormatterEvents
	{
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(1)]
		void FormatField([MarshalAs(UnmanagedType.BStr)]string FieldText, [MarshalAs(UnmanagedType.BStr)] ref string FormattedText, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidFormat);
		
		/// <summary>
		/// Besides the text outputs, DoubleVal carries a double and DoubleFormatted a flag, both
		/// written back through their references.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(2)]
		void FormatDoubleField([MarshalAs(UnmanagedType.BStr)]string FieldText, [MarshalAs(UnmanagedType.BStr)] ref string FormattedText, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidFormat, ref double DoubleVal, ref bool DoubleFormatted);
		
		/// <summary>
		/// DateVal is a DateTime passed by reference, which COM interop marshals as an OLE
		/// Automation date by default.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(3)]
		void FormatDateField([MarshalAs(UnmanagedType.BStr)]string FieldText, [MarshalAs(UnmanagedType.BStr)] ref string FormattedText, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidFormat, ref DateTime DateVal, ref bool DateFormatted);
	}
	#endregion

    [ComVisible(false)]
    public delegate void _ICscScriptFormatterEvents_FormatFieldEventHandler([MarshalAs(UnmanagedType.BStr)]string FieldText, [MarshalAs(UnmanagedType.BStr)] ref string FormattedText, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidFormat);

    [ComVisible(false)]
    public delegate void _ICscScriptFormatterEvents_FormatDoubleFieldEventHandler([MarshalAs(UnmanagedType.BStr)]string FieldText, [MarshalAs(UnmanagedType.BStr)] ref string FormattedText, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidFormat, ref double DoubleVal, ref bool DoubleFormatted);

    [ComVisible(false)]
    public delegate void _ICscScriptFormatterEvents_FormatDateFieldEventHandler([MarshalAs(UnmanagedType.BStr)]string FieldText, [MarshalAs(UnmanagedType.BStr)] ref string FormattedText, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidFormat, ref DateTime DateVal, ref bool DateFormatted);
}
