/*
 * Declares the IDispatch event interface for structure checks on either a document or a folder,
 * with one matching delegate for each of its two methods.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[Guid("1E1BC4FC-D5C2-4EB0-AE75-4B8517B07DFA")]
	public interface _ICscStructureMethodEvents
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void ValidateDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string FailureDescription, ref bool StructureCorrect);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		void ValidateFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] ref string FailureDescription, ref bool StructureCorrect);
	}

	[ComVisible(false)]
	public delegate void _ICscStructureMethodEvents_ValidateDocumentEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string FailureDescription, ref bool StructureCorrect);

	[ComVisible(false)]
	public delegate void _ICscStructureMethodEvents_ValidateFolderEventHandler([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] ref string FailureDescription, ref bool StructureCorrect);
}
