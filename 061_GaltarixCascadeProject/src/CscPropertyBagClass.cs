/*
 * Wraps a creatable COM property bag, whose three hidden extern methods have no managed body and
 * run in the native object named by the class GUID. Add passes a key and a value string, GetValue
 * passes a key and returns a string, and AddFunc passes a key with a 32-bit int. Every key and
 * string crosses as a BSTR. The class also lists an event source interface for callers that
 * subscribe to its events.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.ComSourceInterfaces("Galtarix.Cascade.Project._ICscPropertyBagEvents\0\0")]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.Guid("265078B8-9DDE-4DD9-86BE-F61A72586F47")]
	public class CscPropertyBagClass : ICscPropertyBag, CscPropertyBag, _ICscPropertyBagEvents_Event
	{

		[System.Runtime.InteropServices.DispId(1)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Add([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Value);

		[System.Runtime.InteropServices.DispId(2)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
		public virtual extern string GetValue([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key);

		/// <summary>
		/// Func crosses as a plain 32-bit int with no marshaling attribute, unlike the string
		/// arguments.
		/// </summary>
		[System.Runtime.InteropServices.DispId(3)]
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void AddFunc([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Key, int Func);
	}
}
