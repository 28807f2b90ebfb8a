/*
 * Wraps a COM instruction collection class whose runtime-implemented extern members forward to the
 * COM object. Clear, Append and Remove mirror the phrase collection, but under dispatch IDs 1, 4
 * and 5.
 */
namespace Galtarix.Cascade.AFC
{
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;

	using System;

	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("C2DABC27-9A55-4EE2-8FAF-D3A17A632D70"), 
	 ClassInterface(ClassInterfaceType.None)]
	public partial class CscInstructionsClass : ICscInstructions, CscInstructions
	{
		[DispId(1), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Clear();

		[DispId(4), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Append(
			[In, MarshalAs(UnmanagedType.Interface)] CscInstruction NewInstr);

		[DispId(5), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Remove([In] int index);

		/// <summary>
		/// Removes by an int ID rather than by the position index that Remove takes.
		/// </summary>
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void RemoveByID([In] int ID);
	}
}
