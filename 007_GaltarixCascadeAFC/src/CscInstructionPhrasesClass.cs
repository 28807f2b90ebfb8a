/*
 * Wraps a COM phrase collection class: Append adds a phrase object passed as an interface pointer,
 * Remove takes an int index, and Clear takes no arguments. The runtime forwards each extern call
 * to the COM object.
 */
namespace Galtarix.Cascade.AFC
{
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;

	using System;

	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("842D724E-14EF-4BA1-BDCC-071CA901417E"), 
	 ClassInterface(ClassInterfaceType.None)]
	public partial class CscInstructionPhrasesClass : ICscInstructionPhrases, 
		CscInstructionPhrases
	{
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Append(
			[In, MarshalAs(UnmanagedType.Interface)] CscInstructionPhrase pNewPhrase);

		[DispId(3), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Remove([In] int index);

		[DispId(4), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Clear();
	}
}
