/*
 * Binds a dual COM collection interface whose three void methods are forwarded to the native
 * object through vtable slots in declaration order.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Viewer
{
	[ComImport, Guid("33D3C166-7579-480A-9201-7020DAB858B6"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface IMpsMaskedAreas
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
		void Clear();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
		void Remove([In] int Index);
		/// <summary>
		/// Color is a stdole OLE_COLOR carried as a 32-bit unsigned value; the rectangle and Page
		/// integers are passed through unchanged.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
		void Add([In] int Left, [In] int Top, [In] int Width, [In] int Height, [In, ComAliasName("stdole.OLE_COLOR")] uint Color, [In] int Page);
	}
}
