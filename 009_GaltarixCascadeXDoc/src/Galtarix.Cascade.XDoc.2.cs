/*
 * Declares the managed wrappers through which .NET code drives COM objects for document fields,
 * field state logs, images, document infos, keyword predictions and keywords, together with the
 * enums those objects use. Each COM type comes as an empty interface marked with CoClass and, for
 * most of them, a ComImport class that the runtime backs with a COM object. Writing new on such an
 * interface creates that object from the class's GUID. Every method is extern with InternalCall,
 * so the runtime forwards each call to the COM object, passing strings as BSTR and objects as
 * interface pointers. The collection classes take and return the item interfaces declared next to
 * them.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.XDoc
{
	/// <summary>
	/// Adds no members of its own and inherits them from ICscXDocField; because of CoClass, new
	/// CscXDocField() compiles to creating CscXDocFieldClass.
	/// </summary>
	[CoClass(typeof(CscXDocFieldClass))]
	[Guid("E71DAB52-BDFA-44F6-924B-BD34C0872C34")]
	public interface CscXDocField : ICscXDocField
	{
	}

	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("E71DAB52-BDFA-44F6-924B-BD34C0872C34")]
	public partial class CscXDocFieldClass : ICscXDocField, CscXDocField
	{
		/// <summary>
		/// pField has no [In], but a by-value interface parameter is marshalled inward by default,
		/// so the call works the same as the methods that carry it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(16)]
		public virtual extern void InitFromAlternative(int Index, [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

		/// <summary>
		/// DispId 23 is the dispatch id used by late-bound callers; a failing HRESULT from the COM
		/// side reaches managed code as an exception.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(23)]
		public virtual extern void Clear();

		/// <summary>
		/// FHidden only hides the method from type-library browsers, so managed code can still call
		/// it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(32)]
		public virtual extern void InitFromField([In] [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

		/// <summary>
		/// Takes a CscXDocSubField rather than a CscXDocField, so it cannot be handed another field
		/// directly.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(33)]
		public virtual extern void InitFromSubField([In] [MarshalAs(UnmanagedType.Interface)] CscXDocSubField pSubField);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(46)]
		public virtual extern void InitLineItemTemplate();

		/// <summary>
		/// The target sub-field goes in as an [In] interface pointer, so the caller's reference is
		/// never replaced; any change lands on the same COM object the caller holds.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(57)]
		public virtual extern void CopyTo([In] [MarshalAs(UnmanagedType.Interface)] CscXDocSubField pCscXDocSubField);
	}

	/// <summary>
	/// Hidden from type-library browsers; new CscXDocFieldStateLogs() still creates
	/// CscXDocFieldStateLogsClass.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[Guid("66561A5F-CC20-489C-A352-696D0F9719F1")]
	[CoClass(typeof(CscXDocFieldStateLogsClass))]
	public interface CscXDocFieldStateLogs : ICscXDocFieldStateLogs
	{
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("66561A5F-CC20-489C-A352-696D0F9719F1")]
	[ClassInterface(ClassInterfaceType.None)]
	public partial class CscXDocFieldStateLogsClass : ICscXDocFieldStateLogs, CscXDocFieldStateLogs
	{
		/// <summary>
		/// Takes a single CscXDocFieldStateLog, passed as an interface pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Add([In] [MarshalAs(UnmanagedType.Interface)] CscXDocFieldStateLog pNewInfo);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		public virtual extern void Clear();
	}

	/// <summary>
	/// Hidden like the state-log interface; new CscXDocFields() creates CscXDocFieldsClass.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[Guid("809366E5-2D12-4564-9EDD-3ACE5A65FF05")]
	[CoClass(typeof(CscXDocFieldsClass))]
	public interface CscXDocFields : ICscXDocFields
	{
	}

	[ComImport]
	[Guid("809366E5-2D12-4564-9EDD-3ACE5A65FF05")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocFieldsClass : ICscXDocFields, CscXDocFields
	{
		/// <summary>
		/// SpecialName with the get_ prefix marks this as an indexed property accessor; Name
		/// travels as a BSTR, and the field that comes back is wrapped in a runtime callable
		/// wrapper.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocField get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

		/// <summary>
		/// Returns the created field as a CscXDocField interface, so the caller can set it up
		/// without a second lookup by Name.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocField Create([In] [MarshalAs(UnmanagedType.BStr)] string Name);

		/// <summary>
		/// Fields are removed by int position here, while lookup and existence checks use a name.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		public virtual extern void Remove([In] int Index);

		/// <summary>
		/// The bool return is marshalled as a COM VARIANT_BOOL, the default for COM interface
		/// methods, and is converted to a .NET bool.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(6)]
		public virtual extern bool get_Exists([In] [MarshalAs(UnmanagedType.BStr)] string Name);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(7)]
		public virtual extern void Clear();

		/// <summary>
		/// Both positions are plain ints passed by value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(8)]
		public virtual extern void Move([In] int OldIndex, [In] int NewIndex);

		/// <summary>
		/// The whole XML text is passed in as one BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(10)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void ReloadFromXmlString([In] [MarshalAs(UnmanagedType.BStr)] string xml);
	}

	/// <summary>
	/// Hidden from type-library browsers; its CoClass attribute names CscXDocImageClass as the
	/// object to create.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[Guid("A3D05370-E1F4-40E3-B08E-66C545520C40")]
	[CoClass(typeof(CscXDocImageClass))]
	public interface CscXDocImage : ICscXDocImage
	{
	}

	/// <summary>
	/// new CscXDocImages() creates CscXDocImagesClass, whose GUID matches this interface.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[Guid("E890A945-91FE-4C0E-A2E6-F9562BF0339D")]
	[CoClass(typeof(CscXDocImagesClass))]
	public interface CscXDocImages : ICscXDocImages
	{
	}

	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("E890A945-91FE-4C0E-A2E6-F9562BF0339D")]
	[ClassInterface(ClassInterfaceType.None)]
	public partial class CscXDocImagesClass : ICscXDocImages, CscXDocImages
	{
		/// <summary>
		/// Takes one CscXDocImage as an interface pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		public virtual extern void Append([In] [MarshalAs(UnmanagedType.Interface)] CscXDocImage pImage);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Remove([In] int Index);
	}

	/// <summary>
	/// Carries a different GUID from CscXDocInfoClass; creating through CoClass uses the class's
	/// GUID, while this one only identifies the interface.
	/// </summary>
	[Guid("7E4C2F4E-5E80-4843-8F25-F39ADC586845")]
	[CoClass(typeof(CscXDocInfoClass))]
	public interface CscXDocInfo : ICscXDocInfo
	{
	}

	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("982C0E52-0471-45BC-8000-FF5A46C97A2D")]
	public partial class CscXDocInfoClass : ICscXDocInfo, CscXDocInfo
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(7)]
		public virtual extern void UnloadDocument();

		/// <summary>
		/// FileName goes across as a BSTR; what it accepts is decided by the COM object, not by
		/// this declaration.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(15)]
		public virtual extern void InitializeFromImageFile([In] [MarshalAs(UnmanagedType.BStr)] string FileName);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(16)]
		public virtual extern void InitializeFromTextFile([In] [MarshalAs(UnmanagedType.BStr)] string FileName);

		/// <summary>
		/// newVal is marshalled as a VARIANT_BOOL.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(20)]
		public virtual extern void SetModified([In] bool newVal);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(21)]
		public virtual extern void ReloadXValuesFromXDoc();

		/// <summary>
		/// Takes a CscXDocument as an interface pointer; the caller keeps its own reference.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(23)]
		public virtual extern void ReplaceXDoc([In] [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

		/// <summary>
		/// ErrorMessage is sent as a BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(24)]
		public virtual extern void MarkDocumentAsInvalid([In] [MarshalAs(UnmanagedType.BStr)] string ErrorMessage);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(26)]
		public virtual extern void RestoreInitialValidState();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(27)]
		public virtual extern void ClearDocumentInformation();

		/// <summary>
		/// An indexed property getter taking InstanceIndex and returning a VARIANT_BOOL as a .NET
		/// bool.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(31)]
		public virtual extern bool get_ValidForInstance([In] int InstanceIndex);

		/// <summary>
		/// The returned BSTR is turned into a managed string, and the marshaller frees the native
		/// copy.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(33)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string get_CorrectionField([In] int Index);

		/// <summary>
		/// The rotation comes back as the enum's underlying integer, cast to
		/// CscXDocRotationTypeEnum, so values without a name still pass through unchanged.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(37)]
		public virtual extern CscXDocRotationTypeEnum get_ImageRotation([In] int PageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(38)]
		public virtual extern void RestoreInitialVerifiedState();

		/// <summary>
		/// Takes the permissions as a raw uint, unlike SetFolderAccessPermission, which takes a
		/// single CscXFolderAccessPermissions value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(39)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void SetFolderAccessPermissions([In] uint nNewVal);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(40)]
		public virtual extern void SetFolderAccessPermission([In] CscXFolderAccessPermissions eNewVal);

		/// <summary>
		/// Returns the same raw uint form that SetFolderAccessPermissions accepts.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(41)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern uint GetFolderAccessPermissions();

		/// <summary>
		/// Checks one CscXFolderAccessPermissions value and returns the answer as a bool.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(42)]
		public virtual extern bool GetFolderAccessPermission([In] CscXFolderAccessPermissions eValToCheck);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(44)]
		public virtual extern bool Normalize();

		/// <summary>
		/// Key and result are both BSTRs, and the result is freed on the native side after
		/// conversion.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(45)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetCacheValue([In] [MarshalAs(UnmanagedType.BStr)] string Key);

		/// <summary>
		/// Key and Value are separate BSTR arguments, in that order.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(46)]
		public virtual extern void SetCacheValue([In] [MarshalAs(UnmanagedType.BStr)] string Key, [In] [MarshalAs(UnmanagedType.BStr)] string Value);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(47)]
		public virtual extern bool FieldValuesToCache();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(48)]
		public virtual extern void ClearCache();

		/// <summary>
		/// Maps a PageIndex to an int image file index; the other per-page getters below take
		/// PageIndex the same way.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(50)]
		public virtual extern int get_ImageFileIndex([In] int PageIndex);

		/// <summary>
		/// The GUID is returned as a BSTR string, not as a System.Guid.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(53)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string get_PageGUID([In] int PageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(54)]
		public virtual extern bool get_OriginalSplit([In] int PageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(56)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetImageFilename([In] int PageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(57)]
		public virtual extern int get_CorrectionFieldPageIndex([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(58)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void WriteXValuesToXDocument();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(61)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void WriteClsOLPropertiesToXDoc();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(62)]
		public virtual extern void ReloadValuesFromXDoc();

		/// <summary>
		/// BaseDir is passed in and the XML comes back as one BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(63)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string SaveAsXmlString([In] [MarshalAs(UnmanagedType.BStr)] string BaseDir);

		/// <summary>
		/// Returns a CscXFolder interface wrapped for managed use.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(64)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXFolder GetRootFolder();

		/// <summary>
		/// Resolution and size per page all come back as plain ints.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(65)]
		public virtual extern int get_XResolution([In] int PageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(66)]
		public virtual extern int get_YResolution([In] int PageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(67)]
		public virtual extern int get_ImageWidth([In] int PageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[SpecialName]
		[DispId(68)]
		public virtual extern int get_ImageHeight([In] int PageIndex);
	}

	/// <summary>
	/// A combined mode such as CscXDocIIMFromImage | CscXDocIIMFromText (2 | 4 = 6) has no name,
	/// and since the enum has no Flags attribute, ToString prints 6.
	/// </summary>
	public enum CscXDocInfoInitMode
	{
		/// <summary>
		/// Value 0.
		/// </summary>
		CscXDocIIMFromNone,

		/// <summary>
		/// Value 1.
		/// </summary>
		CscXDocIIMFromXDoc,

		/// <summary>
		/// Value 2.
		/// </summary>
		CscXDocIIMFromImage,

		/// <summary>
		/// Explicitly 4, so the implicit sequence jumps past 3.
		/// </summary>
		CscXDocIIMFromText = 4,

		/// <summary>
		/// From 1 upward, every named value is a distinct power of two: 1, 2, 4, 8, 16, 32, 64.
		/// </summary>
		CscXDocIIMFromPDF = 8,
		// Further names that callers use.
		CscXDocInfoInitExtraction = 16,
		/// <summary>
		/// Value 32.
		/// </summary>
		XIM_FolderDocWorkset = 32,
		/// <summary>
		/// Value 64, the largest in the enum.
		/// </summary>
		eCscXDocInfoInfoInitModeClassificationFailed = 64,
		// Further names that callers use.
		XDocInfoInitMode_DefaultFromTiff = CscXDocIIMFromImage,
		/// <summary>
		/// Equals CscXDocIIMFromText, so both names compare equal as value 4.
		/// </summary>
		XDocInfoInitMode_DefaultFromText = CscXDocIIMFromText,
		/// <summary>
		/// Same value, 8, as CscXDocIIMFromPDF.
		/// </summary>
		XDocInfoInitMode_DefaultFromPdf = CscXDocIIMFromPDF
	}

	/// <summary>
	/// new CscXDocInfos() creates CscXDocInfosClass, whose GUID matches.
	/// </summary>
	[Guid("874B3F68-4A73-496A-B394-F47FA2D1DD32")]
	[CoClass(typeof(CscXDocInfosClass))]
	public interface CscXDocInfos : ICscXDocInfos
	{
	}

	[ComImport]
	[Guid("874B3F68-4A73-496A-B394-F47FA2D1DD32")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public partial class CscXDocInfosClass : ICscXDocInfos, CscXDocInfos
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		public virtual extern void Add([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pDocInfo);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Remove([In] int Index);

		/// <summary>
		/// The document comes first and the int position second, the reverse of InsertByFilename's
		/// and InsertByXDoc's shape only in argument type, not order.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		public virtual extern void Insert([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pDoc, [In] int Index);

		/// <summary>
		/// Takes a file name as a BSTR and returns the resulting CscXDocInfo so the caller gets the
		/// added entry directly.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocInfo AddByFilename([In] [MarshalAs(UnmanagedType.BStr)] string XDocFileName);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocInfo InsertByFilename([In] [MarshalAs(UnmanagedType.BStr)] string XDocFileName, [In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(7)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocInfo AddByXDoc([In] [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

		/// <summary>
		/// Like AddByXDoc but with an int position added as the second argument.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocInfo InsertByXDoc([In] [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(9)]
		public virtual extern void Move([In] int OldIndex, [In] int NewIndex);

		/// <summary>
		/// Unlike Move, which takes two positions, this takes the document object itself plus one
		/// target position.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(10)]
		public virtual extern void MoveInto([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pDoc, [In] int Index);

		/// <summary>
		/// Hidden from type-library browsers, but it has the same parameter shape as
		/// InsertByFilename.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(11)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocInfo CreateByFilename([In] [MarshalAs(UnmanagedType.BStr)] string XDocFileName, [In] int Index);
	}

	/// <summary>
	/// Values run 0 through 7 in declaration order, and the short IC aliases below share those
	/// numbers.
	/// </summary>
	public enum CscXDocInvoiceColumns
	{
		/// <summary>
		/// Value 0.
		/// </summary>
		CscXDocICManual,

		CscXDocICSinglePrice,

		CscXDocICTotalPrice,

		CscXDocICDiscount,

		CscXDocICPosition,

		CscXDocICDescription,

		CscXDocICQuantity,

		/// <summary>
		/// Value 7; unlike the seven names before it, it has no short alias.
		/// </summary>
		CscXDocICNotManual,
		// Further names that callers use.
		ICManual = CscXDocICManual,
		ICSinglePrice = CscXDocICSinglePrice,
		ICTotalPrice = CscXDocICTotalPrice,
		ICDiscount = CscXDocICDiscount,
		ICPosition = CscXDocICPosition,
		ICDescription = CscXDocICDescription,
		/// <summary>
		/// Same value, 6, as CscXDocICQuantity.
		/// </summary>
		ICQuantity = CscXDocICQuantity
	}

	/// <summary>
	/// new CscXDocKeyValuePredictions() creates CscXDocKeyValuePredictionsClass.
	/// </summary>
	[Guid("9CF5CB45-9281-407C-8C69-7B16B42F6589")]
	[CoClass(typeof(CscXDocKeyValuePredictionsClass))]
	public interface CscXDocKeyValuePredictions : ICscXDocKeyValuePredictions
	{
	}

	[ComImport]
	[Guid("9CF5CB45-9281-407C-8C69-7B16B42F6589")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	public class CscXDocKeyValuePredictionsClass : ICscXDocKeyValuePredictions, CscXDocKeyValuePredictions
	{
		/// <summary>
		/// Takes one CscXDocKeyValuePrediction as an interface pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern void Add([In] [MarshalAs(UnmanagedType.Interface)] CscXDocKeyValuePrediction pVal);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Remove([In] int Index);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		public virtual extern void Clear();
	}

	/// <summary>
	/// Only three distinct values exist, 0, 1 and 2; the four alias names below all map onto them.
	/// </summary>
	public enum CscXDocKeywordState
	{
		/// <summary>
		/// Value 0, which is shared with CscXDocKeywordState_NoKeywords, eXDocNone and
		/// CscKeywordState_Valid.
		/// </summary>
		CscXDocKeywordsEmpty,

		/// <summary>
		/// Value 1; it is the only value with no alias.
		/// </summary>
		CscXDocKeywordsAutoDetected,

		/// <summary>
		/// Value 2, also reachable as CscXDocKeywordState_DefinedKeyword.
		/// </summary>
		CscXDocKeywordsManualSelected,
		// Further names that callers use.
		CscXDocKeywordState_NoKeywords = CscXDocKeywordsEmpty,
		/// <summary>
		/// A value read back as 0 is equal to this name and to the three other names for 0.
		/// </summary>
		eXDocNone = CscXDocKeywordsEmpty,
		CscXDocKeywordState_DefinedKeyword = CscXDocKeywordsManualSelected,
		/// <summary>
		/// Also 0, so a test against this name matches the same values as a test against
		/// CscXDocKeywordsEmpty.
		/// </summary>
		CscKeywordState_Valid = CscXDocKeywordsEmpty
	}

	/// <summary>
	/// new CscXDocKeywords() creates CscXDocKeywordsClass, whose GUID matches.
	/// </summary>
	[Guid("510CAC30-49D3-469E-9F19-58CC04CA9F00")]
	[CoClass(typeof(CscXDocKeywordsClass))]
	public interface CscXDocKeywords : ICscXDocKeywords
	{
	}

	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("510CAC30-49D3-469E-9F19-58CC04CA9F00")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class CscXDocKeywordsClass : ICscXDocKeywords, CscXDocKeywords
	{
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		public virtual extern void Clear();

		/// <summary>
		/// pKeyword carries no [In], but a by-value interface parameter is marshalled inward by
		/// default.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		public virtual extern void Add([MarshalAs(UnmanagedType.Interface)] CscXDocKeyword pKeyword);

		/// <summary>
		/// Removes by an int position; Index also lacks [In], which is the default for a by-value
		/// int.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		public virtual extern void Delete(int Index);
	}
}
