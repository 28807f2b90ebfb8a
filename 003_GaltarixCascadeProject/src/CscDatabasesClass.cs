/*
 * Binds a creatable COM collection of CscDatabase objects, reached by integer index or by name.
 * Each member is an extern InternalCall stub that the runtime forwards to the COM object, which
 * holds the collection itself. Lookups and removals come in an index form and a name form, and
 * get_ItemName links the two by giving the name found at an index.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport, Guid("73C43954-DCDB-41C6-A7E5-297C451A198C"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscDatabasesClass : ICscDatabases, CscDatabases
	{
		// Methods
		[MethodImpl(MethodImplOptions.InternalCall), DispId(2), SpecialName][return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscDatabase get_ItemByIndex([In] int Index);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3), SpecialName][return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscDatabase get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
		/// <summary>
		/// Index is an object marshalled as a VARIANT, so its runtime type, such as an int or a
		/// string, reaches the COM object along with its value. RemoveByIndex and RemoveByName take
		/// the typed forms instead.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public virtual extern void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void RemoveByIndex([In] int Index);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		public virtual extern void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
		[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
		/// <summary>
		/// Returns whether a database of that name is present, which callers can test before the
		/// by-name calls.
		/// </summary>
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
		[SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(10)][return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string get_ItemName([In] int Index);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
		public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscDatabase pNewDatabase);
	}

}
