/*
 * Wraps a creatable COM collection of regular expressions, with each call forwarded to the native
 * object under the class GUID. Add passes one expression as a BSTR, and Remove passes a 32-bit
 * position.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.Guid("2126DF9E-C546-49E8-9F5B-4F44B05BF204")]
	public partial class CscRegExpsClass : ICscRegExps, CscRegExps
	{

		[System.Runtime.InteropServices.DispId(2)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Remove([System.Runtime.InteropServices.In] int Index);

		/// <summary>
		/// The expression crosses as plain text, so no managed Regex parsing happens before the
		/// call.
		/// </summary>
		[System.Runtime.InteropServices.DispId(3)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Add([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewRegExp);
	}
}
