/*
 * Wraps a COM collection of masked areas whose two forwarded methods create and remove entries.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("4A65B539-51A1-438D-B4A9-410ED8C269AE")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscScriptMaskedAreasClass : CscScriptMaskedAreas, ICscScriptMaskedAreas
	{
		[DispId(2)]
		[return: MarshalAs(UnmanagedType.Interface)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern CscScriptMaskedArea Create();

		/// <summary>
		/// Remove takes an int index and returns nothing, so a caller learns of a rejected index
		/// only through an exception raised from a failing HRESULT.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		public virtual extern void Remove([In] int Index);
	}
}
