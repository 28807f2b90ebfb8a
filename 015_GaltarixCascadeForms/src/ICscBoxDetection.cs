/*
 * Declares a dual COM interface that runs DetectBoxes over a left, top, width, height region and
 * returns CscBoxInfo by box number.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Forms
{
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	[Guid("078D3B77-B055-455A-A7BE-F3A4E61CC964")]
	public interface ICscBoxDetection
	{
		[DispId(4)]
		void DetectBoxes([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);

		[DispId(5)]
		void Clear();

		[DispId(6)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscBoxInfo GetBox(int BoxNr);

		/// <summary>
		/// PageIndex is optional with default -1, so C# callers may omit it.
		/// </summary>
		[DispId(8)]
		void AnalyzeBoxes([In][MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc, [In][MarshalAs(UnmanagedType.BStr)] string RepresentationName, [Optional][DefaultParameterValue(-1)] int PageIndex);
	}
}
