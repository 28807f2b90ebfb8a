/*
 * Declares a dual COM interface in which blob rules are added, then RemoveBlobs or
 * DetectAndRemoveBlobs returns an ICscImage for an input image. DetectBlobs returns nothing, and
 * CscBlobInfo values are read by index with GetBlob.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Forms
{
	[Guid("1DEF85B9-CAFD-4CDA-B6DF-5F319012B68A")]
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface ICscBlobRemoval
	{
		[DispId(1)]
		void Clear();

		[DispId(2)]
		void AddBlobRule(int MaxMass, int MaxProp, int MinWidth, int MaxWidth, int MinHeight, int MaxHeight, int MinSep, bool Diagonal);

		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ICscImage RemoveBlobs([MarshalAs(UnmanagedType.Interface)] ICscImage pImage);

		/// <summary>
		/// Unlike AddBlobRule, this rule also takes MinMass and MinProp, so mass and prop get lower
		/// as well as upper bounds.
		/// </summary>
		[DispId(4)]
		void AddBlobRule2(int MinMass, int MaxMass, int MinProp, int MaxProp, int MinWidth, int MaxWidth, int MinHeight, int MaxHeight, int MinSep, bool Diagonal);

		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ICscImage DetectAndRemoveBlobs([MarshalAs(UnmanagedType.Interface)] ICscImage pImage);

		[DispId(6)]
		void DetectBlobs([MarshalAs(UnmanagedType.Interface)] ICscImage pImage);

		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscBlobInfo GetBlob(int Index);
	}
}
