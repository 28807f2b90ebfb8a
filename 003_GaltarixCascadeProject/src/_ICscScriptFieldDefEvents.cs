/*
 * Maps a COM dispatch interface for field-level events and pairs each of its four methods with a
 * delegate of identical parameters. Calls on the interface go through IDispatch by dispatch ID, so
 * the Guid and each DispId bind these members to the COM side's. BeforeExtract hands pSkip back by
 * reference. Both reread methods hand back pNewText and pbReplaceText by reference, so whatever
 * the handler assigns is returned to the caller.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code
	/// <summary>
	/// With ComImport and InterfaceIsIDispatch, the runtime calls each member through
	/// IDispatch::Invoke using its DispId. The Guid is the IID requested when a COM object is cast
	/// to this interface.
	/// </summary>
	[ComImport]
	[Guid("5782A321-E599-4675-BC6B-E41796DBE107")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _ICscScriptFieldDefEvents
	{
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(1)]
		void BeforeExtract([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocField pField, ref bool pSkip);
		
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(2)]
		void AfterExtract([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocField pField);
		
		/// <summary>
		/// Conf arrives by value as a double. pNewText (a BSTR) and pbReplaceText are by reference,
		/// so the handler's assignments are written back when the call returns.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(3)]
		void AfterFieldReread([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocField pField, [MarshalAs(UnmanagedType.BStr)] ref string pNewText, double Conf, ref bool pbReplaceText);
		
		/// <summary>
		/// This method has the same parameters as AfterFieldReread, except that the target is a
		/// CscXDocTableCell instead of a CscXDocField.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[DispId(4)]
		void AfterCellReread([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocTableCell pCell, [MarshalAs(UnmanagedType.BStr)] ref string pNewText, double Conf, ref bool pbReplaceText);
	}

    [ComVisible(false)]
    public delegate void _ICscScriptFieldDefEvents_BeforeExtractEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocField pField, ref bool pSkip);

    [ComVisible(false)]
    public delegate void _ICscScriptFieldDefEvents_AfterExtractEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocField pField);

    [ComVisible(false)]
    public delegate void _ICscScriptFieldDefEvents_AfterFieldRereadEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocField pField, [MarshalAs(UnmanagedType.BStr)] ref string pNewText, double Conf, ref bool pbReplaceText);

    [ComVisible(false)]
    public delegate void _ICscScriptFieldDefEvents_AfterCellRereadEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)]CscXDocTableCell pCell, [MarshalAs(UnmanagedType.BStr)] ref string pNewText, double Conf, ref bool pbReplaceText);

	#endregion
}
