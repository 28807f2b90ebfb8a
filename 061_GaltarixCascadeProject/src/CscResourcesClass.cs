/*
 * Wraps a creatable COM string-resource table whose extern methods run in the native object
 * registered under the class GUID. Strings are read through the default member with a VARIANT key,
 * by a BSTR key, or by a 32-bit position, and keys and strings have separate getters. Hidden
 * members pass a key with default text, clear, get or set a CscLocalizations object per position,
 * and trade a 32-bit int through the Fox pair.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.Guid("55F4EC30-0AFC-4C30-B3AB-00B1E67662CD")]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	public class CscResourcesClass : ICscResources, CscResources
	{

		/// <summary>
		/// DispId 0 makes this the default member, so late-bound callers can invoke the object
		/// itself with a key; the key goes as a VARIANT, so a number can be passed as well as a
		/// string.
		/// </summary>
		[System.Runtime.InteropServices.DispId(0)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern string GetString([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Key);

		[System.Runtime.InteropServices.DispId(1)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Clear();

		/// <summary>
		/// Hidden; both arguments are input-only BSTRs, key first and default text second, so
		/// swapping them still compiles.
		/// </summary>
		[System.Runtime.InteropServices.DispId(3)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Add([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Default);

		/// <summary>
		/// KeyByIndex and StringByIndex are read-only property getters at DispIds 5 and 6, and no
		/// setter is declared for either.
		/// </summary>
		[System.Runtime.InteropServices.DispId(5)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern string get_KeyByIndex([System.Runtime.InteropServices.In] int Index);

		[System.Runtime.InteropServices.DispId(6)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern string get_StringByIndex([System.Runtime.InteropServices.In] int Index);

		/// <summary>
		/// Getter only; the key here is a string, in contrast to the VARIANT key of GetString.
		/// </summary>
		[System.Runtime.InteropServices.DispId(7)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern string get_StringByKey([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key);

		/// <summary>
		/// Returns a CscLocalizations interface for the entry at Index; the Clone form below has
		/// the same signature and differs only in its name and DispId.
		/// </summary>
		[System.Runtime.InteropServices.DispId(8)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern CscLocalizations GetStringLocalizations([System.Runtime.InteropServices.In] int Index);

		[System.Runtime.InteropServices.DispId(9)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern CscLocalizations GetStringLocalizationsClone([System.Runtime.InteropServices.In] int Index);

		/// <summary>
		/// Takes the position and a CscLocalizations interface pointer; the two Get methods above
		/// read by the same int position.
		/// </summary>
		[System.Runtime.InteropServices.DispId(10)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void SetStringLocalizations([System.Runtime.InteropServices.In] int Index, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscLocalizations pLocalizations);

		/// <summary>
		/// The Fox getter and setter are plain methods, not SpecialName accessors, and trade a
		/// 32-bit int value.
		/// </summary>
		[System.Runtime.InteropServices.DispId(11)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern int GetFoxStringResources();

		[System.Runtime.InteropServices.DispId(12)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void SetFoxStringResources([System.Runtime.InteropServices.In] int pFoxStringResources);
	}
}
