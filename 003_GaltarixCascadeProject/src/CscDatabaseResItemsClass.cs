/*
 * Binds a creatable COM class that implements the CscDatabaseResItems interface, which the
 * database Search methods return. Add and Remove are extern stubs that the runtime forwards to the
 * COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport, Guid("2EBAB895-1ED8-4B71-86B7-1066195DE131"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
	public partial class CscDatabaseResItemsClass : ICscDatabaseResItems, CscDatabaseResItems
	{
		// Methods
		[MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscDatabaseResItem pNewItem);
		/// <summary>
		/// Remove takes a position, not an item, unlike Add.
		/// </summary>
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([In] int Index);
	}

}
