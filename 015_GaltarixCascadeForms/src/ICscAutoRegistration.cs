/*
 * Declares a dual COM interface in which templates are added from file names, images or XDocs, and
 * Match methods take a file, image or XDoc page and return a CscMatchResult. The LocalMatch
 * methods take such a result as pGlobalMatch and pass coordinates by ref, so the caller's
 * variables go in and come back. Declaration order sets the vtable slots for early-bound calls, so
 * members stay in this order even though their DispIds do not run in sequence.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Forms
{
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[Guid("89F85E5A-0417-48B2-A29B-E296D11AEFC7")]
	[ComImport]
	public interface ICscAutoRegistration
	{
		[DispId(1)]
		void AddTemplateFilename([MarshalAs(UnmanagedType.BStr)] string Filename);

		[DispId(2)]
		void AddTemplateImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage);

		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscMatchResult MatchFilename([MarshalAs(UnmanagedType.BStr)] string Filename);

		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscMatchResult MatchImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage);

		[DispId(5)]
		void CreateProfile();

		[DispId(6)]
		void ClearProfile();

		/// <summary>
		/// SpecialName with the get_ prefix exposes this as the getter of an indexed TemplateImage
		/// property.
		/// </summary>
		[DispId(9)]
		[return: MarshalAs(UnmanagedType.Interface)]
		[SpecialName]
		ICscImage get_TemplateImage(int Index);

		[DispId(10)]
		void SetModes(int RegModes);

		[DispId(13)]
		void AddTemplateXDocFilename([MarshalAs(UnmanagedType.BStr)] string Filename);

		[DispId(14)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscMatchResult MatchXDocFilename([MarshalAs(UnmanagedType.BStr)] string Filename);

		[DispId(15)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscMatchResult MatchXDocFilenamePage([MarshalAs(UnmanagedType.BStr)] string Filename, int PageIndex);

		[DispId(16)]
		void AddTemplateXDoc([MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc);

		[DispId(17)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscMatchResult MatchXDoc([MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc, int PageIndex);

		[DispId(18)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscMatchResult MatchXDocFilenamePage2([MarshalAs(UnmanagedType.BStr)] string Filename, int PageIndex, int PageIndex2);

		[DispId(19)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscMatchResult MatchXDoc2([MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc, int PageIndex, int PageIndex2);

		/// <summary>
		/// The point is passed through pX and pY by ref, so the caller's values are sent and may be
		/// overwritten on return.
		/// </summary>
		[DispId(11)]
		void LocalMatchImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] CscMatchResult pGlobalMatch, ref int pX, ref int pY);

		/// <summary>
		/// The zone is given as four corners, eight coordinates each passed by ref, rather than as
		/// a rectangle.
		/// </summary>
		[DispId(12)]
		void LocalMatchZone([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] CscMatchResult pGlobalMatch, ref int LeftTopX, ref int LeftTopY, ref int RightTopX, ref int RightTopY, ref int LeftBottomX, ref int LeftBottomY, ref int RightBottomX, ref int RightBottomY);

		[DispId(20)]
		void LocalMatchZone2([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] CscMatchResult pGlobalMatch, ref int pLeft, ref int pTop, ref int pRight, ref int pBottom);

		/// <summary>
		/// Same left, top, right, bottom zone as LocalMatchZone2, plus MaxDeltaX and MaxDeltaY
		/// limits passed by value.
		/// </summary>
		[DispId(22)]
		void LocalMatchZone3([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] CscMatchResult pGlobalMatch, ref int pLeft, ref int pTop, ref int pRight, ref int pBottom, int MaxDeltaX, int MaxDeltaY);

		/// <summary>
		/// Takes an image and an XDoc with two page indices, plus separate minimum confidences for
		/// image, lines and OCR; DispId 21 is declared after 22.
		/// </summary>
		[DispId(21)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscMatchResult MatchAuto([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc, int PageIndex, int PageIndex2, double MinConfImage, double MinConfLines, double MinConfOCR);
	}
}
