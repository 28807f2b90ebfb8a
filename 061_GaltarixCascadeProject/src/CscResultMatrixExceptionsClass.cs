/*
 * Wraps a creatable COM collection of CscResultMatrixException objects, with each call run in the
 * native object under the class GUID. Entries are read by a pair of destination and source class
 * IDs and added as interface pointers. They are removed by position or by one class ID, or cleared
 * all at once.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.Guid("D8F15F3C-9C68-4E14-90EB-834AB6CF50D3")]
	public partial class CscResultMatrixExceptionsClass : ICscResultMatrixExceptions, CscResultMatrixExceptions
	{

		/// <summary>
		/// The destination ID comes before the source ID, and swapping them still compiles because
		/// both are int; DispId 1, not 0, means this is not the default member.
		/// </summary>
		[System.Runtime.InteropServices.DispId(1)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern CscResultMatrixException get_Item([System.Runtime.InteropServices.In] int DestinationClassID, [System.Runtime.InteropServices.In] int SourceClassID);

		[System.Runtime.InteropServices.DispId(2)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Add([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscResultMatrixException pNewResultMatrixException);

		[System.Runtime.InteropServices.DispId(3)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void RemoveByIndex([System.Runtime.InteropServices.In] int Index);

		/// <summary>
		/// Takes a single ClassID, unlike get_Item, which needs both IDs.
		/// </summary>
		[System.Runtime.InteropServices.DispId(4)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void RemoveByClassId([System.Runtime.InteropServices.In] int ClassID);

		[System.Runtime.InteropServices.DispId(6)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Clear();
	}
}
