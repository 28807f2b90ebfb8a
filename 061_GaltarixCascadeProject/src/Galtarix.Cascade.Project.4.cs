/*
 * Declares runtime-callable wrappers for COM classes and the enums their members use. Each class
 * carries ComImport with a Guid, so constructing it with new has COM create the object with that
 * class id. Each extern method has no managed body: the runtime forwards the call to the COM
 * object and marshals strings as BSTR, object arguments as VARIANT and string arrays as SAFEARRAYs
 * of BSTR. The enums add alias names that share numbers with their primary members, plus a few
 * explicit extra values.
 */
namespace Galtarix.Cascade.Project
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  [ComImport, Guid("B1B59513-AB2D-410C-98A7-6BDD7D0EFCDF"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public partial class CscSubMenusClass : ICscSubMenus, CscSubMenus
  {
    /// <summary>
    /// Exposed as a get_ method because C# can't declare a named property that takes a parameter;
    /// Key goes across as a BSTR and the result comes back as a runtime-wrapped CscSubMenu
    /// interface.
    /// </summary>
    [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscSubMenu get_ItemByKey([In, MarshalAs(UnmanagedType.BStr)] string Key);
    /// <summary>
    /// No managed check runs on a null or repeated pSubMenu before the interface pointer is handed
    /// over.
    /// </summary>
    [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscSubMenu pSubMenu);
    /// <summary>
    /// Removal is by integer position, while lookup above is by string key.
    /// </summary>
    [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Remove([In] int Index);
    [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Clear();
  }

  [ComImport, ClassInterface(ClassInterfaceType.None), Guid("0DBDF2FA-EC17-4968-B448-EF1E3FC45246"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public partial class CscSubTreeClassifiersClass : ICscSubTreeClassifiers, CscSubTreeClassifiers
  {
    /// <summary>
    /// The result is typed only as the ICscView interface, not as a concrete wrapper class.
    /// </summary>
    [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern ICscView get_ItemByClassId([In] int ID);
    /// <summary>
    /// Deletion is offered by class id here and by position at DispId 6; both take a plain int, so
    /// passing an index where a class id is expected still compiles.
    /// </summary>
    [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void DeleteSubtreeClassifierByClassId([In] int ClassID);
    [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void CreateSubtreeClassifier([In] int ClassID);
    [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void DeleteSubtreeClassifierByIndex([In] int Index);
  }

  [ComImport, Guid("8FF59766-49C7-4476-87AB-998A5E3AE2F8"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public partial class CscTableModelClass : ICscTableModel, CscTableModel
  {
    /// <summary>
    /// DispIds 997 to 999 are flagged hidden, so type-library browsers don't list these three,
    /// while late-bound callers can still reach them by id.
    /// </summary>
    [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(997), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscTableModel Clone();
    /// <summary>
    /// The object called on is the target and pOther the source, whereas Clone returns a new
    /// wrapper.
    /// </summary>
    [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(998), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Copy([In, MarshalAs(UnmanagedType.Interface)] CscTableModel pOther);
    /// <summary>
    /// Taking a CscTableModel makes this an overload, not an override of Object.Equals; code that
    /// calls Equals(object), such as hash-based collections, never reaches it, and GetHashCode is
    /// unchanged.
    /// </summary>
    [DispId(999), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    public virtual extern bool Equals([In, MarshalAs(UnmanagedType.Interface)] CscTableModel pOther);
  }

  [ComImport, Guid("35A9EE20-6C7F-47F1-807F-2599ACC426F1"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public partial class CscTableModelsClass : ICscTableModels, CscTableModels
  {
    /// <summary>
    /// The three lookups below address the same collection by position, by name and by a GUID given
    /// as a string, and each returns a CscTableModel interface.
    /// </summary>
    [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscTableModel get_ItemByIndex([In] int Index);
    [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscTableModel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    /// <summary>
    /// GUID is marshaled as a BSTR, so a System.Guid value has to be turned into a string before
    /// the call.
    /// </summary>
    [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscTableModel get_ItemByGuid([In, MarshalAs(UnmanagedType.BStr)] string GUID);
    /// <summary>
    /// Index is marshaled as a VARIANT whose type follows the boxed argument: an int goes as VT_I4,
    /// a string as VT_BSTR; RemoveByIndex and RemoveByName fix the type instead.
    /// </summary>
    [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
    [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void RemoveByIndex([In] int Index);
    [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    /// <summary>
    /// Both names travel as BSTRs, the current name first and the new one second.
    /// </summary>
    [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
    [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    /// <summary>
    /// Returns only the name at a position, where get_ItemByIndex returns the whole model
    /// interface.
    /// </summary>
    [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string get_ItemName([In] int Index);
    [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscTableModel pNewTableModel);
    /// <summary>
    /// From and To are positions in that order; swapping the arguments moves a different entry.
    /// </summary>
    [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Move([In] int From, [In] int To);
  }

  /// <summary>
  /// Primary members are 0 and 1; every alias below repeats one of them except csTaxModelSimple, so
  /// 2 and 3 have no name. With duplicated values, ToString on 0 may print any of its names, while
  /// Enum.Parse accepts all of them.
  /// </summary>
  public enum CscTaxModel
  {
    CscTaxModelVAT,
    CscTaxModelSalesAndUseTax,
    // Further names that callers use.
    CT_VAT = CscTaxModelVAT,
    ctmVAT = CscTaxModelVAT,
    ctmSalesTax = CscTaxModelSalesAndUseTax,
    cscTaxModelBasic = CscTaxModelVAT,
    cscTaxModelTaxFree = CscTaxModelSalesAndUseTax,
    /// <summary>
    /// Explicit value: casting csTaxModelSimple to int gives 4, not the next sequential number 2.
    /// </summary>
    csTaxModelSimple = 4
  }

  /// <summary>
  /// Primary members take values by declaration order: Unknown 0, ASCII 1, UTF-16 LE 2, UTF-16 BE
  /// 3, UTF-32 LE 4, UTF-32 BE 5, UTF-8 6; inserting a member earlier would renumber every later
  /// one and change all stored or passed values.
  /// </summary>
  public enum CscTextEncoding
  {
    TextEncodingUnknown,
    TextEncodingASCII,
    TextEncodingUTF16_LE,
    TextEncodingUTF16_BE,
    TextEncodingUTF32_LE,
    TextEncodingUTF32_BE,
    TextEncodingUTF8,
    // Further names that callers use.
    CscTextEncodingUSASCII = TextEncodingASCII,
    CscTextEncodingUnicodeLittleEndian = TextEncodingUTF16_LE,
    CscTextEncodingUnicodeBigEndian = TextEncodingUTF16_BE,
    CscTextEncodingUTF_8 = TextEncodingUTF8,
    /// <summary>
    /// The only name with value 7; the other aliases repeat 1, 2, 3 and 6.
    /// </summary>
    CscTextEncodingAnsi = 7
  }

  [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("630F6C89-E18D-4272-BA87-40D566709895")]
  public partial class CscTextHighlightingClass : ICscTextHighlighting, CscTextHighlighting
  {
    [DispId(110), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void ClearItems();
    /// <summary>
    /// Each highlight entry is added as four ints, Offset, Length, Relevance and ClassID; the
    /// readers below return values by Index. These by-value ints lack [In], which for value types
    /// changes nothing.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(111)]
    public virtual extern void AddHighlightItem(int Offset, int Length, int Relevance, int ClassID);
    [DispId(113), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int get_ItemLength([In] int Index);
    [DispId(114), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int get_ItemRelevance([In] int Index);
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(115)]
    public virtual extern int get_ItemClassId([In] int Index);
  }

  [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("08D67B6B-2CF5-4E8A-9BBE-19BC98776228")]
  public partial class CscTrainingDocumentClass : ICscTrainingDocument, CscTrainingDocument
  {
    /// <summary>
    /// A page is recorded as two relative paths plus its PageIndex; GetPage reads the pair back for
    /// an index.
    /// </summary>
    [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void AddPage([In, MarshalAs(UnmanagedType.BStr)] string tifRelativePath, [In, MarshalAs(UnmanagedType.BStr)] string textRelativePath, [In] int PageIndex);
    /// <summary>
    /// Both paths are ref strings: the caller's values go out as BSTRs and the variables are
    /// overwritten with the returned ones, so C# requires them to be assigned, even to null, before
    /// the call.
    /// </summary>
    [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void GetPage([In] int PageIndex, [MarshalAs(UnmanagedType.BStr)] ref string pTifRelativePath, [MarshalAs(UnmanagedType.BStr)] ref string pTextRelativePath);
    /// <summary>
    /// Takes docSetBaseDir on each call, while SetXDocRelativePath takes only a relative path, so
    /// the returned full path depends on the directory passed in.
    /// </summary>
    [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string GetXDocFullPath([In, MarshalAs(UnmanagedType.BStr)] string docSetBaseDir);
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
    public virtual extern void SetXDocRelativePath([In, MarshalAs(UnmanagedType.BStr)] string NewVal);
    /// <summary>
    /// Page text is read and written per PageIndex as a BSTR.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string GetPageText([In] int PageIndex);
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
    public virtual extern void SetPageText([In] int PageIndex, [In, MarshalAs(UnmanagedType.BStr)] string pageText);
  }

  /// <summary>
  /// Unlike the other wrapper classes here, this one is not partial, so no other file can add
  /// members to it.
  /// </summary>
  [ComImport, Guid("7853E3B4-3000-44BE-B327-478E6EB95569"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscTrainingSetClass : ICscTrainingSet, CscTrainingSet
  {
    [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void AddDocument([MarshalAs(UnmanagedType.Interface)] CscTrainingDocument pDocument);
    [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Clear();
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
    public virtual extern void Merge([In, MarshalAs(UnmanagedType.Interface)] CscTrainingSet mergeTrainingSet);
    /// <summary>
    /// Both readers take ClassID first, so documents are addressed per class id and then by
    /// position within it.
    /// </summary>
    [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int GetDocumentCount([In] int ClassID);
    [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscTrainingDocument GetDocument([In] int ClassID, [In] int DocumentIndex);
  }

  /// <summary>
  /// Primary members are 0, 1 and 2; CSC_UCP_New_Document_With_Unclassified repeats 1, while 3 and
  /// 4 exist only as explicit values.
  /// </summary>
  public enum CscUnclassifiedPagesTreatment
  {
    CscUClsPagesAlwaysAttach,
    CscUClsPagesAlwaysNewDoc,
    CscUClsPagesNewDocIfFirstUnclassified,
    // Further names that callers use.
    CSC_UCP_New_Document_With_Unclassified = CscUClsPagesAlwaysNewDoc,
    CSC_UCP_Automatic_Treatment = 3,
    CSC_UCP_All_Unclassified = 4
  }

  [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("0B472F61-84F7-4B70-B969-5946D04EF415")]
  public partial class CscValidationButtonClass : ICscValidationButton, CscValidationButton
  {
    /// <summary>
    /// Mappings are triples of a source string, a destination string and a bool, addressed by the
    /// int pos; the hex DispIds 0x14 to 0x18 are 20 to 24.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x14)]
    public virtual extern void AddMapping([In, MarshalAs(UnmanagedType.BStr)] string ssource, [In, MarshalAs(UnmanagedType.BStr)] string sdestination, [In] bool bIQVal);
    /// <summary>
    /// All three results are out parameters: the runtime converts the returned BSTRs to strings and
    /// frees them, and C# needs no initial values.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x15)]
    public virtual extern void GetMapping([In] int pos, [MarshalAs(UnmanagedType.BStr)] out string ssource, [MarshalAs(UnmanagedType.BStr)] out string sdestination, out bool bIQVal);
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x16)]
    public virtual extern void DeleteMapping([In] int pos);
    [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int MappingCount();
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x18)]
    public virtual extern void ClearMappings();
    /// <summary>
    /// Column headers are keyed by ColHeaderName; display name and localizations each have a getter
    /// and setter taking that key, and AddColumnHeader supplies both at once. DispIds 0x29 to 0x2e
    /// are 41 to 46.
    /// </summary>
    [DispId(0x29), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string GetColHeaderDisplayName([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName);
    [DispId(0x2a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void SetColHeaderDisplayName([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName, [In, MarshalAs(UnmanagedType.BStr)] string NewVal);
    /// <summary>
    /// Localizations come back as a CscLocalizations interface; the setter below passes one in as
    /// an interface pointer.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2b)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscLocalizations GetColHeaderLocalizations([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName);
    [DispId(0x2c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void SetColHeaderLocalizations([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName, [In, MarshalAs(UnmanagedType.Interface)] CscLocalizations pNewVal);
    [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void ClearColumnHeaders();
    [DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void AddColumnHeader([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName, [In, MarshalAs(UnmanagedType.BStr)] string ColDisplayName, [In, MarshalAs(UnmanagedType.Interface)] CscLocalizations pLocalizations);
  }

  /// <summary>
  /// Two values, 0 and 1, and every alias repeats one of them, so a switch can't have case labels
  /// for both a primary name and its alias; the compiler rejects duplicate case values.
  /// </summary>
  public enum CscValidationButtonSearchMode
  {
    CscValidationButtonSearchAllColumns,
    CscValidationButtonSearchPerColumn,
    // Further names that callers use.
    cscSearchOverAllColumns = CscValidationButtonSearchAllColumns,
    ValidationButtonSearchModeSearchAllColumns = CscValidationButtonSearchAllColumns,
    csc_vbsm_ConcatenatedQuery = CscValidationButtonSearchAllColumns,
    kCscVBSM_Separate = CscValidationButtonSearchPerColumn,
    ValidationButtonSearchModeSearchRow = CscValidationButtonSearchPerColumn
  }

  /// <summary>
  /// Only 0 and 1 exist; six of the seven aliases equal 1, so comparing with any of them tests the
  /// same value.
  /// </summary>
  public enum CscValidationButtonType
  {
    CscValidationButtonStandard,
    CscValidationButtonDBLookup,
    // Further names that callers use.
    CscValidationButtonTypeStandard = CscValidationButtonStandard,
    CscValidationButtonTypeDBLookup = CscValidationButtonDBLookup,
    cscButtonTypeDbLookup = CscValidationButtonDBLookup,
    cscButtonDBLookupButton = CscValidationButtonDBLookup,
    ValidationButtonTypeImage = CscValidationButtonDBLookup,
    Multiple = CscValidationButtonDBLookup,
    cvbDBReset = CscValidationButtonDBLookup
  }

  /// <summary>
  /// Four values, 0 to 3, each with three further names; for example kCscVBW_Both,
  /// CscWildcardAtBothEnds and Both all equal 3.
  /// </summary>
  public enum CscValidationButtonWildcard
  {
    CscValidationButtonWildcardNone,
    CscValidationButtonWildcardStart,
    CscValidationButtonWildcardEnd,
    CscValidationButtonWildcardStartEnd,
    // Further names that callers use.
    kCscVBW_None = CscValidationButtonWildcardNone,
    kCscVBW_Start = CscValidationButtonWildcardStart,
    kCscVBW_End = CscValidationButtonWildcardEnd,
    kCscVBW_Both = CscValidationButtonWildcardStartEnd,
    CscWildcardUndefined = CscValidationButtonWildcardNone,
    CscWildcardAtFirst = CscValidationButtonWildcardStart,
    CscWildcardAtLast = CscValidationButtonWildcardEnd,
    CscWildcardAtBothEnds = CscValidationButtonWildcardStartEnd,
    /// <summary>
    /// These short names are members of this enum, so code writes them as
    /// CscValidationButtonWildcard.None and the like, and they don't clash with names in other
    /// enums.
    /// </summary>
    None = CscValidationButtonWildcardNone,
    First = CscValidationButtonWildcardStart,
    Last = CscValidationButtonWildcardEnd,
    Both = CscValidationButtonWildcardStartEnd
  }

  [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("AFDE20A2-C5DF-4EC1-B215-479B446D330F")]
  public partial class CscValidationButtonsClass : ICscValidationButtons, CscValidationButtons
  {
    /// <summary>
    /// Buttons are added by interface, removed by position and looked up by tab index or by name.
    /// </summary>
    [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationButton pNewButton);
    [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void Remove([In] int Index);
    /// <summary>
    /// Index has no [In] here, unlike the other parameters; for a by-value int that changes
    /// nothing.
    /// </summary>
    [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscValidationButton get_ItemByTabIndex(int Index);
    [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscValidationButton get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
  }

  [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("A91DD34A-2438-4BE8-8F70-6A1CFBBA4464")]
  public partial class CscValidationComboSettingsClass : ICscValidationComboSettings, CscValidationComboSettings
  {
    /// <summary>
    /// The returned SAFEARRAY of BSTR is converted into a new string array.
    /// </summary>
    [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)]
    public virtual extern string[] GetStrings();
    /// <summary>
    /// ppStrings is ref, so the array is marshaled to COM and back, and afterwards the caller's
    /// variable may refer to a different array.
    /// </summary>
    [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void SetStrings([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] ref string[] ppStrings);
  }

  [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("3769AC41-9940-49FC-9C3C-7D99AA001D1B")]
  public partial class CscValidationFieldClass : ICscValidationField, CscValidationField
  {
    /// <summary>
    /// Same SAFEARRAY-of-BSTR marshaling as the combo settings class, here under DispIds 0x0f and
    /// 0x10, that is 15 and 16.
    /// </summary>
    [DispId(0x0f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
    [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)]
    public virtual extern string[] GetComboStrings();
    [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
    public virtual extern void SetComboStrings([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] ref string[] ppStrings);
  }
}
