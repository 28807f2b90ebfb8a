/*
 * Wraps a creatable COM collection of CscRepresentation objects, with each call forwarded to the
 * native object under the class GUID. Append passes an object, Remove passes a type name instead
 * of a position, get_ItemByIndex reads by a 32-bit position, and Clear takes no arguments.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.Guid("91A6C2D3-0ADA-44D7-A647-884E115865D5")]
	public partial class CscRepresentationsClass : ICscRepresentations, CscRepresentations
	{

		[System.Runtime.InteropServices.DispId(3)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Append([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscRepresentation pRepresentation);

		[System.Runtime.InteropServices.DispId(4)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Remove([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string RepTypeName);

		/// <summary>
		/// SpecialName marks this as the getter of an ItemByIndex property; because the property
		/// has a parameter, it stays a get_ method that C# code calls directly.
		/// </summary>
		[System.Runtime.InteropServices.DispId(5)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern CscRepresentation get_ItemByIndex(int Index);

		[System.Runtime.InteropServices.DispId(6)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Clear();
	}
}
