/*
 * Declares a creatable COM class, reached through its Guid, that takes an ICscImage for border,
 * OMR field and OMR zone calls. Most calls pass a rectangle as left, top, width and height by ref
 * with In and Out, so the caller's four variables are sent in and marshaled back, possibly
 * changed.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Forms
{
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("0F7F8142-8388-439B-BCBB-C81EDC3D39FA")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class CscOMRProcessingClass : ICscOMRProcessing, CscOMRProcessing
	{
		[DispId(1)]
		public virtual extern  void GetBorderRect([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][Out] ref int pLeft, [In][Out] ref int pTop, [In][Out] ref int pWidth, [In][Out] ref int pHeight);

		[DispId(2)]
		public virtual extern  void RemoveBorder([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][Out] ref int pLeft, [In][Out] ref int pTop, [In][Out] ref int pWidth, [In][Out] ref int pHeight);

		[DispId(3)]
		public virtual extern  void GetOMRResults([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][MarshalAs(UnmanagedType.Interface)] CscOMRFields pOMRFields, [In] bool bSameSize, [In] CscCheckedOMRBoxes options);

		/// <summary>
		/// Each side has its own expand flag and threshold, so the four sides can be enabled and
		/// tuned separately; the rectangle is read and written through the last four ref
		/// parameters.
		/// </summary>
		[DispId(4)]
		public virtual extern  void DoAutomaticBorderFit([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In] bool bExpandLeft, [In] double dLeftExpansionThreshold, [In] bool bExpandRight, [In] double dRightExpansionThreshold, [In] bool bExpandTop, [In] double dTopExpansionThreshold, [In] bool bExpandBottom, [In] double dBottomExpansionThreshold, [In] bool bFormsOut, [In][Out] ref int pLeft, [In][Out] ref int pTop, [In][Out] ref int pWidth, [In][Out] ref int pHeight);

		[DispId(5)]
		public virtual extern  void GetLargeOMRZoneStatus([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][Out] ref int pLeft, [In][Out] ref int pTop, [In][Out] ref int pWidth, [In][Out] ref int pHeight, ref bool pbStatus);
	}
}
