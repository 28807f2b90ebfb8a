/*
 * Exposes a COM result collection to .NET: Add takes a CscDatabaseResItem interface pointer and
 * Remove takes an int Index. Both calls forward straight to the COM object.
 */
namespace Galtarix.Cascade.Project
{
	using System;
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	
	[ComImport]
	[Guid("7D92BC5B-BE80-4F24-BE83-8F881391C834")]
	[TypeLibType(((short)(4288)))]
	public partial interface ICscDatabaseResItems
	{
	
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Add([MarshalAs(UnmanagedType.Interface)] [In()] CscDatabaseResItem pNewItem);

		[DispId(4)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void Remove([In()] int Index);
	}
}
