/*
 * Declares a COM-imported document node from which representations and results are fetched by a
 * type name string.
 */
using System;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;

namespace Galtarix.Cascade.Project
{
	[Guid("f537b863-d4a1-4e8e-9320-2c0081281996")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[ComImport]
	public partial class CscDocNodeClass : ICscDocNode, CscDocNode
	{
		/// <summary>
		/// The name is marshalled as a BSTR and matched by the COM object, and the representation
		/// comes back as an interface pointer.
		/// </summary>
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscRepresentation GetRepresentation([MarshalAs(UnmanagedType.BStr)] string RepTypeName);
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscResult GetResult([MarshalAs(UnmanagedType.BStr)] string ResultTypeName);
	}
}
