/*
 * COM wrapper for a collection of country settings. Create returns a setting as an interface
 * pointer, and ItemExists and get_ItemByGeoID look one up by GeoID.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport, ClassInterface((short) 0), TypeLibType((short) 2), Guid("9266875A-2E72-48F7-97E6-A7A59A045C46")]
	public partial class CscCountrySettingsClass : ICscCountrySettings, CscCountrySettings
	{
		/// <summary>
		/// Removal goes by position, not by GeoID, unlike the two lookups below.
		/// </summary>
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void RemoveByIndex([In] int Index);
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool ItemExists([In] int GeoID);
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscCountrySetting Create();
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscCountrySetting get_ItemByGeoID([In] int GeoID);
	}
}
