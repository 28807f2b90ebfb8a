/*
 * Wraps a creatable COM result object whose members run in the native object named by the class
 * GUID. Initialize takes a class count, and InitializeAsPageResult takes no arguments.
 * SetResultItem and SetPageLevelConfidence write a float confidence with a CscResultType for a
 * ClassID. The getters read best, final and page-level values by Index or by ClassID, and two XML
 * methods pass the data as a BSTR.
 */
#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{

	[System.Runtime.InteropServices.ComImport]
	[System.Runtime.InteropServices.Guid("138C0611-9D0C-440E-BC48-6C09EF389ED8")]
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public partial class CscResultClass : ICscResult, CscResult
	{

		/// <summary>
		/// Shares DispId 103 with set_BestConfidence below, so the two form one COM property with a
		/// get and a put accessor, both keyed by the same Index.
		/// </summary>
		[System.Runtime.InteropServices.DispId(103)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern float get_BestConfidence(int Index);

		/// <summary>
		/// The confidence is a 32-bit float, so a double must be cast explicitly before it is
		/// passed.
		/// </summary>
		[System.Runtime.InteropServices.DispId(103)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void set_BestConfidence(int Index, [System.Runtime.InteropServices.In] float pConfidence);

		[System.Runtime.InteropServices.DispId(104)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern int get_BestClassId(int Index);

		[System.Runtime.InteropServices.DispId(105)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void Initialize([System.Runtime.InteropServices.In] int ClassCount);

		/// <summary>
		/// Keyed by ClassID, while the Best and Final getters take an Index.
		/// </summary>
		[System.Runtime.InteropServices.DispId(106)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern CscResultType get_ResultType([System.Runtime.InteropServices.In] int ClassID);

		[System.Runtime.InteropServices.DispId(107)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void SetResultItem([System.Runtime.InteropServices.In] int ClassID, [System.Runtime.InteropServices.In] float Confidence, [System.Runtime.InteropServices.In] CscResultType ResultType);

		[System.Runtime.InteropServices.DispId(109)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern int get_FinalClassId([System.Runtime.InteropServices.In] int Index);

		[System.Runtime.InteropServices.DispId(110)]
		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern CscResultType get_BestResultType([System.Runtime.InteropServices.In] int Index);

		/// <summary>
		/// Paired with SetPageLevelConfidence: both take the ClassID and a CscResultType named
		/// PageType, and the setter adds the float confidence as its last argument.
		/// </summary>
		[System.Runtime.InteropServices.DispId(111)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern float GetPageLevelConfidence([System.Runtime.InteropServices.In] int ClassID, [System.Runtime.InteropServices.In] CscResultType PageType);

		[System.Runtime.InteropServices.DispId(112)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void SetPageLevelConfidence([System.Runtime.InteropServices.In] int ClassID, [System.Runtime.InteropServices.In] CscResultType PageType, [System.Runtime.InteropServices.In] float Confidence);

		[System.Runtime.InteropServices.DispId(113)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void InitializeAsPageResult();

		/// <summary>
		/// Returns a BSTR, which the marshaler converts to a managed string and frees.
		/// </summary>
		[System.Runtime.InteropServices.DispId(114)]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern string SaveAsXmlString();

		/// <summary>
		/// Input-only BSTR with no return value, so a failing HRESULT can surface only as an
		/// exception from the COM call.
		/// </summary>
		[System.Runtime.InteropServices.DispId(115)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
		public virtual extern void LoadFromXmlString([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string pVal);
	}
}
