/*
 * Declares a creatable COM class whose methods are internal calls that the runtime forwards to the
 * COM object. Find takes an ICscImage and a left, top, width, height region, GetBox hands back a
 * CscSolidBlackBoxInfo for an int index, and Clear takes no arguments and returns nothing.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Forms
{
	[Guid("3B56AB4B-1397-4547-A101-6241C762712D")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public partial class CscSolidBlackBoxFinderClass : ICscSolidBlackBoxFinder, CscSolidBlackBoxFinder
	{
		[DispId(5)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType = System.Runtime.CompilerServices.MethodCodeType.Runtime)]
		public virtual extern  void Clear();

		[DispId(6)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType = System.Runtime.CompilerServices.MethodCodeType.Runtime)]
		public virtual extern  void Find([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);

		[DispId(8)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType = System.Runtime.CompilerServices.MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern  CscSolidBlackBoxInfo GetBox(int Index);
	}
}
