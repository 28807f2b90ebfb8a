/*
 * Declares the viewer's early-bound COM surface: zooming and scrolling, point conversion through
 * Client2Doc and Doc2Client, and hit tests that return ints. Each call runs on the native control
 * through vtable slots taken in declaration order, so members must keep their sequence.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Viewer
{
	[ComImport, Guid("2B7F8121-15C5-4E54-A35D-73695ECE7EF7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface IMpsViewer
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
		void ZoomIn();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
		void ZoomOut();
		/// <summary>
		/// Unlike its neighbours, these offsets carry no [In] attribute, but by-value ints are
		/// marshalled as input either way.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
		void ScrollTo(int XOffset, int YOffset);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(18)]
		void ZoomToRectangle([In] int Left, [In] int Top, [In] int Width, [In] int Height);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(19)]
		void MakeRectangleVisible([In] int Left, [In] int Top, [In] int Width, [In] int Height, [In] int MinBorderDistance);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)]
		void Clear();
		/// <summary>
		/// Both coordinates go in and come out: the point given in x and y is converted in place and
		/// read back from them once the call returns.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(30)]
		void Client2Doc(ref int x, ref int y);
		/// <summary>
		/// Uses the same in-place ref convention as Client2Doc: put the point in x and y before the
		/// call, then read the converted values back from them.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(31)]
		void Doc2Client(ref int x, ref int y);
		/// <summary>
		/// The int result comes back as the COM return value; GetAnnotationAt has the same shape.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(38)]
		int GetZoneAt([In] int x, [In] int y);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(41)]
		void CenterOn([In] int x, [In] int y);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(50)]
		int GetAnnotationAt([In] int x, [In] int y);
		/// <summary>
		/// hCustomIcon travels as a plain 32-bit int, with no handle-specific marshalling applied.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(51)]
		void SetCustomAnnotationIcon([In] int hCustomIcon);
	}
}
