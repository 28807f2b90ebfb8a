/*
 * Exposes a creatable COM licensing object to managed code. The class is ComImport and every
 * method is an extern InternalCall with no managed body, so the runtime forwards each call to the
 * native object registered under the class GUID. ClassInterfaceType.None stops a generated class
 * interface, so callers go through the listed interfaces, or late-bound by DispId. The
 * ComSourceInterfaces string names the event source interface, and two null characters end that
 * list.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.ComSourceInterfaces("Galtarix.Cascade.Project._ICscProjectLicensingEvents\0\0")]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.Guid("54EC96B2-0B68-492C-8B7B-40CE46F68EA8")]
	public partial class CscProjectLicensingClass : ICscProjectLicensing, CscProjectLicensing, _ICscProjectLicensingEvents_Event
	{

		/// <summary>
		/// The three strings cross as input BSTRs and the checksum as a 32-bit int; the expiration
		/// date is plain text, so no managed date check or conversion happens before the call.
		/// </summary>
		[System.Runtime.InteropServices.DispId(1)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void ActivateLicense([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CompanyName, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DeveloperName, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ExpirationDate, [System.Runtime.InteropServices.In] int CheckSum);

		[System.Runtime.InteropServices.DispId(6)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Disconnect();

		/// <summary>
		/// Hidden by FHidden; each count is a 64-bit long, so int values widen implicitly.
		/// </summary>
		[System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
		[System.Runtime.InteropServices.DispId(10)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void SetLicenseWarningThreshold([System.Runtime.InteropServices.In] long OCRLicenses, [System.Runtime.InteropServices.In] long ClassificationLicenses, [System.Runtime.InteropServices.In] long ExtractionLicenses);

		/// <summary>
		/// The volume is keyed by a 32-bit int, while its count is 64-bit.
		/// </summary>
		[System.Runtime.InteropServices.DispId(13)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void SetVolumeLicenseWarningThreshold([System.Runtime.InteropServices.In] int VolumeID, [System.Runtime.InteropServices.In] long Licenses);

		/// <summary>
		/// Takes the same four arguments as ActivateLicense and returns its BSTR result as a
		/// managed string.
		/// </summary>
		[System.Runtime.InteropServices.DispId(14)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern string GetApplicationSecret([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CompanyName, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DeveloperName, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ExpirationDate, [System.Runtime.InteropServices.In] int CheckSum);
	}
}
