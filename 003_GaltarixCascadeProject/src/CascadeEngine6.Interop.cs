/*
 * Declares runtime-callable wrappers for several COM coclasses, plus plain enums used alongside
 * them. Each class is marked ComImport with a fixed Guid, so constructing one with new asks COM to
 * create the coclass with that CLSID. Every extern method is implemented by the runtime as a call
 * through COM, not by managed code. Arguments cross the boundary by the MarshalAs rule on each
 * parameter: strings as BSTRs, object references as interface pointers, and the one object
 * parameter as a VARIANT. No method sets PreserveSig, so a failing HRESULT from any call surfaces
 * as a managed exception.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterface 0 is ClassInterfaceType.None, so no class interface is generated. TypeLibType
    /// 2 is TypeLibTypeFlags.FCanCreate, marking the coclass as creatable; the same pair of
    /// settings recurs on each class below. Each Validate method returns a bool and hands back a
    /// BSTR error description through an out parameter, which the marshaler converts to a managed
    /// string and frees.
    /// </summary>
    [Guid("16D3D18E-02BB-40EE-A71A-24B53D213371"), ComImport, TypeLibType((short) 2), ClassInterface((short) 0)]
    public class CscDateValidationClass : ICscDateValidation, CscDateValidation
    {
        /// <summary>
        /// Takes one validation item as an interface pointer. The In attribute marks the argument
        /// as travelling from caller to callee only.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ValidateSingleField([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// Gives the same bool-plus-description result as ValidateSingleField, but takes a
        /// collection of items with a document object passed alongside.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ValidateMultipleFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// Counterpart of ValidateMultipleFields under dispatch ID 9, passing a folder object in
        /// place of the document.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ValidateMultipleFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// TypeLibFunc 0x40 is TypeLibFuncFlags.FHidden, so this and each following dummy member is
        /// hidden from type-library browsers. They take no arguments, return nothing, and fill
        /// dispatch IDs 10 through 20 in order.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy10();
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy11();
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy12();
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy13();
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy14();
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy15();
        /// <summary>
        /// From here the DispId values are written in hex: 0x10 is 16 and 0x13 is 19, matching each
        /// name's numeric suffix, before returning to decimal at 20.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy16();
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy17();
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy18();
        [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy19();
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void dummy20();
        /// <summary>
        /// DispId 0x1b is 27. The date goes across as three separate 32-bit integers in day, month,
        /// year order, not as one date value, so a caller holding a DateTime must pass its Day,
        /// Month and Year properties.
        /// </summary>
        [DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetReferenceDate(int RefDay, int RefMonth, int RefYear);
    }

    /// <summary>
    /// Underlying values follow declaration order from zero: first page 0, last page 1, second page
    /// 2, none 3. The second page sorts after the last page, so numeric order here is not page
    /// order.
    /// </summary>
    public enum CscDefaultAreaPage
    {
        CscDefaultAreaFirstPage,
        CscDefaultAreaLastPage,
        CscDefaultAreaSecondPage,
        CscDefaultAreaNone
    }

    /// <summary>
    /// Values are 0 for day-month, 1 for month-day and 2 for advanced.
    /// </summary>
    public enum CscDefaultDateDetectionFormat
    {
        CscDefaultDateFormatDayMonth,
        CscDefaultDateFormatMonthDay,
        CscDefaultDateFormatAdvanced
    }

    /// <summary>
    /// Holds dictionary objects reachable by position or by name. The get_ methods carry
    /// SpecialName, marking them as property accessors.
    /// </summary>
    [ClassInterface((short) 0), Guid("80B6C83C-74B6-4656-AD5B-C4D1AB0FA21B"), TypeLibType((short) 2), ComImport]
    public class CscDictionariesClass : ICscDictionaries, CscDictionaries
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDictionary get_ItemByIndex([In] int Index);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDictionary get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The index is marshaled as a VARIANT, because UnmanagedType.Struct on an object means
        /// VARIANT, so the caller can pass an int, a string or another VARIANT-compatible value.
        /// RemoveByIndex and RemoveByName take a typed int or string instead.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RemoveByIndex([In] int Index);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        /// <summary>
        /// Lets a caller test for a name before calling get_ItemByName, Rename or RemoveByName with
        /// it.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Returns the name at a position as a managed string, so names can be listed by walking
        /// indices.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_ItemName([In] int Index);
        /// <summary>
        /// Takes the CscDictionary interface type, so a CscDictionaryClass instance can be passed
        /// directly, since that class implements it.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscDictionary pNewDict);
    }

    /// <summary>
    /// ComSourceInterfaces lists the COM event source interface in a null-separated string ending
    /// in a double null. Together with the _ICscDictionaryEvents_Event interface it lets managed
    /// code subscribe to the coclass's events with += handlers.
    /// </summary>
    [ClassInterface((short) 0), TypeLibType((short) 2), ComSourceInterfaces("Galtarix.Cascade.Project._ICscDictionaryEvents\0\0"), Guid("A97889D1-4F0C-4F91-AFCC-624063E2E8B5"), ComImport]
    public class CscDictionaryClass : ICscDictionary, CscDictionary, _ICscDictionaryEvents_Event
    {
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ImportDictionary();
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void UnloadDictionary();
        /// <summary>
        /// Returns a CscDictionaryResItems collection. MaxResults is a plain int passed by value.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDictionaryResItems Search([In, MarshalAs(UnmanagedType.BStr)] string QText, [In] CscQueryEvalMode QMode, int MaxResults);
        /// <summary>
        /// Both data strings are passed by reference as BSTRs. The caller's current values go in
        /// and the values set on the COM side come back into the same variables, so each must be
        /// assigned before the call; null is accepted.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void GetRecordData(int RecordID, [MarshalAs(UnmanagedType.BStr)] ref string pData1, [MarshalAs(UnmanagedType.BStr)] ref string pData2);
        /// <summary>
        /// bExactSearch is an sbyte, not a bool, so it travels as a one-byte signed integer. C# has
        /// no implicit bool-to-sbyte conversion, so callers write a cast such as (sbyte)1.
        /// MinThreshold is a double passed by value.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDictionaryResItems SearchExpanded([In, MarshalAs(UnmanagedType.BStr)] string QText, [In] CscQueryEvalMode QMode, int MaxResults, sbyte bExactSearch, double MinThreshold);
    }

    [Guid("CB82E3DE-1983-42CF-B99F-EC20360B4DD9"), ClassInterface((short) 0), TypeLibType((short) 2), ComImport]
    public class CscDictionaryResItemsClass : ICscDictionaryResItems, CscDictionaryResItems
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscDictionaryResItem pNewItem);
        /// <summary>
        /// Takes only an int position, unlike the dictionaries collection, whose Remove also
        /// accepts a VARIANT or a name.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove([In] int Index);
    }

    /// <summary>
    /// Looks up a node's representation and result by a type-name string. The BSTR arguments carry
    /// no In attribute, but as neither is ref nor out they are still passed inward only.
    /// </summary>
    [Guid("F537B863-D4A1-4E8E-9320-2C0081281996"), ClassInterface((short) 0), TypeLibType((short) 2), ComImport]
    public class CscDocNodeClass : ICscDocNode, CscDocNode
    {
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscRepresentation GetRepresentation([MarshalAs(UnmanagedType.BStr)] string RepTypeName);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscResult GetResult([MarshalAs(UnmanagedType.BStr)] string ResultTypeName);
    }

    [TypeLibType((short) 2), Guid("EF74724F-ED6A-4DD2-AE9D-7DE1ED276257"), ClassInterface((short) 0), ComImport]
    public class CscDocNodesClass : ICscDocNodes, CscDocNodes
    {
        /// <summary>
        /// Returns an int from the COM side while adding the node. Insert, Move and Remove address
        /// nodes by int position.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int Append([MarshalAs(UnmanagedType.Interface)] CscDocNode pDocNode);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Insert([MarshalAs(UnmanagedType.Interface)] CscDocNode pDocNode, int Index);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Move(int FromIndex, int ToIndex);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove(int Index);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
    }

    /// <summary>
    /// Values follow declaration order from zero: first page 0, middle page 1, last page 2, ignore
    /// 3.
    /// </summary>
    public enum CscDocSeparationType
    {
        CscDocSepTypeFirstPage,
        CscDocSepTypeMiddlePage,
        CscDocSepTypeLastPage,
        CscDocSepTypeIgnore
    }

    /// <summary>
    /// Rules are added and replaced as ICscDocStructureRule interface pointers, tested and renamed
    /// by name string, and removed by int position.
    /// </summary>
    [ClassInterface((short) 0), TypeLibType((short) 2), Guid("E44542D5-C925-4F0D-B68D-4025352911C6"), ComImport]
    public class CscDocStructureRulesClass : ICscDocStructureRules, CscDocStructureRules
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] ICscDocStructureRule pNewRule);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Replace([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] ICscDocStructureRule pDocStructureRule);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
    }

    [Guid("7A8A88D8-7C64-48D1-AA72-F1D4186CC014"), ClassInterface((short) 0), TypeLibType((short) 2), ComImport]
    public class CscErrorMatrixRepClass : ICscErrorMatrixRep, CscErrorMatrixRep
    {
        /// <summary>
        /// Writes its result through a ref double instead of returning it, so the caller declares a
        /// double variable and passes it with ref. x and y are two integer coordinates that select
        /// the value.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void GetValue(int x, int y, ref double pValue);
    }

    /// <summary>
    /// Values are 0 for empty, 1 for simple field, 2 for field group and 3 for table.
    /// </summary>
    public enum CscExtractionFieldType
    {
        CscFieldTypeEmpty,
        CscFieldTypeSimpleField,
        CscFieldTypeFieldGroup,
        CscFieldTypeTable
    }

    /// <summary>
    /// Addressed both by int index and by name. get_ItemIndex takes a name and returns an int, the
    /// kind of index that get_Displayname, get_Description, get_CanLocate and get_CanExtract take.
    /// CreateExtractionMethod works from a name.
    /// </summary>
    [Guid("CFF9CD07-92EC-430E-AC3D-DF6F97CFE915"), ClassInterface((short) 0), TypeLibType((short) 2), ComImport]
    public class CscExtractionMethodRegistryClass : ICscExtractionMethodRegistry, CscExtractionMethodRegistry
    {
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_Displayname([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName][return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_Description([In] int Index);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)][return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscExtractionMethod CreateExtractionMethod([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        public virtual extern int get_ItemIndex([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Takes and returns nothing, so any effect it has shows only through later calls on this
        /// object.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Refresh();
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        public virtual extern bool get_CanLocate([In] int Index);
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        public virtual extern bool get_CanExtract([In] int Index);
    }
}
