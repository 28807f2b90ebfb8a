/*
 * Declares a COM-imported collection of CscDictionary objects. Items can be read, removed or
 * renamed either by integer index or by name, and every call is forwarded to the COM object
 * activated from the GUID above.
 */
using System;
using System.Runtime;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;

namespace Galtarix.Cascade.Project
{
	[Guid("80b6c83c-74b6-4656-ad5b-c4d1ab0fa21b")]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public partial class CscDictionariesClass : ICscDictionaries, CscDictionaries
	{
		/// <summary>
		/// These get_ methods are property accessors exposed as methods, and both return the
		/// dictionary as an interface pointer.
		/// </summary>
		[DispId(2)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscDictionary get_ItemByIndex([In] int Index);
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscDictionary get_ItemByName([MarshalAs(UnmanagedType.BStr)][In] string Name);
		/// <summary>
		/// Index is marshalled as a VARIANT, so its runtime type travels with the value, unlike the
		/// typed RemoveByIndex and RemoveByName.
		/// </summary>
		[DispId(4)]
		public virtual extern void Remove([MarshalAs(UnmanagedType.Struct)][In] object Index);

		[DispId(5)]
		public virtual extern void RemoveByIndex([In] int Index);

		[DispId(6)]
		public virtual extern void RemoveByName([MarshalAs(UnmanagedType.BStr)][In] string Name);

		[DispId(7)]
		public virtual extern void Rename([MarshalAs(UnmanagedType.BStr)][In] string OldName, [MarshalAs(UnmanagedType.BStr)][In] string NewName);

		[DispId(9)]
		public virtual extern bool ItemExists([MarshalAs(UnmanagedType.BStr)][In] string Name);
		[DispId(10)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string get_ItemName([In] int Index);
		[DispId(12)]
		public virtual extern void Add([MarshalAs(UnmanagedType.Interface)][In] CscDictionary pNewDict);
		[DispId(13)]
		public virtual extern void AutoUpdate();
	}
}
