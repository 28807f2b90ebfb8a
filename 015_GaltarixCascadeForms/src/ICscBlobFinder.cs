/*
 * Declares a dual COM interface whose Find takes a source image region, a template image region
 * and an anchor zone's left and top. GetTemplateMatch then hands back a CscTemplateMatch for an
 * int index, and Clear takes no arguments.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Forms
{
	[Guid("7F65420E-102F-474C-BB7B-EE2C7E6F1D1F")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	public partial interface ICscBlobFinder
	{
		[DispId(1)]
		void Clear();

		[DispId(2)]
		void Find([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] ICscImage pTemplate, int SourceLeft, int SourceTop, int SourceWidth, int SourceHeight, int TemplateLeft, int TemplateTop, int TemplateWidth, int TemplateHeight, int AnchorZoneLeft, int AnchorZoneTop);

		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscTemplateMatch GetTemplateMatch(int Index);
	}
}
