/*
 * Declares managed views of COM interfaces, so .NET code can call objects that live outside the
 * runtime through runtime callable wrappers. Each interface has a GUID used to query the object
 * and is marked dual and dispatchable. With no InterfaceType attribute, the CLR binds calls
 * through the vtable in declaration order, while the DispIds serve late-bound IDispatch callers.
 * MarshalAs attributes fix the native types: BStr for strings, Interface for object pointers and
 * Struct for VARIANT. The interfaces hold no state of their own; data and lifetime belong to the
 * COM objects behind them.
 */
using System;
using System.Runtime.InteropServices;
using System.Reflection;

namespace Galtarix.Cascade.Project
{

    [ComImport]
    [Guid("B6D5F832-D142-48C8-93AC-4BB7548C5092"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscProjectLicensing
    {
        /// <summary>
        /// The three strings cross as BSTRs marked In, so nothing the callee does to them flows
        /// back to the caller.
        /// </summary>
        [DispId(1)]
        void ActivateLicense(
            [In, MarshalAs(UnmanagedType.BStr)] string CompanyName,
            [In, MarshalAs(UnmanagedType.BStr)] string DeveloperName,
            [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate,
            [In] int CheckSum);
        [DispId(6)]
        void Disconnect();
        /// <summary>
        /// FHidden only hides the member from type-library browsers. Late-bound and vtable callers
        /// can still invoke it.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(10)]
        void SetLicenseWarningThreshold([In] int OCRLicenses, [In] int ClassificationLicenses, [In] int ExtractionLicenses);
        [DispId(13)]
        void SetVolumeLicenseWarningThreshold([In] int VolumeID, [In] int Licenses);
    }

    [ComImport]
    [Guid("099B6AD2-B342-4601-B821-65F8C6258769"), 
        TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscRegExpValidation : ICscValidationMethod
    {
        /// <summary>
        /// A false return signals a failed check, and the message comes back through
        /// ErrDescription. The callee allocates that out BSTR, and the marshaler converts it to a
        /// string and frees it.
        /// </summary>
        [DispId(4)]
        bool ValidateSingleField([MarshalAs(UnmanagedType.Interface), In] ICscXDocValidationItem pValItem,
                [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// Same contract as ValidateSingleField, but over a collection of items checked together
        /// with the document that owns them.
        /// </summary>
        [DispId(5)]
        bool ValidateMultipleFields([MarshalAs(UnmanagedType.Interface), In] CscXDocValidationItems pValItems, 
                [MarshalAs(UnmanagedType.Interface), In] CscXDocument pXDoc,
                [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// Same as ValidateMultipleFields, with a folder in place of a single document.
        /// </summary>
        [DispId(9)]
        bool ValidateMultipleFolderFields([MarshalAs(UnmanagedType.Interface), In] CscXDocValidationItems pValItems, 
                [MarshalAs(UnmanagedType.Interface), In] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// These hidden placeholders reserve DispIds 10 to 20 and their vtable slots. Removing or
        /// reordering them would shift the slot of every member declared after them, and vtable
        /// calls would land on the wrong native method.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(10)]
        void dummy10();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(11)]
        void dummy11();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(12)]
        void dummy12();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(13)]
        void dummy13();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(14)]
        void dummy14();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(15)]
        void dummy15();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(16)]
        void dummy16();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(17)]
        void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(18)]
        void dummy18();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(19)]
        void dummy19();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(20)]
        void dummy20();
    }

    [ComImport]
    [Guid("8E6D0AB8-657F-4419-9E73-F98714D861B7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscRegExps
    {
        /// <summary>
        /// Removal here is by integer position, unlike Add, which takes the expression text.
        /// </summary>
        [DispId(2)]
        void Remove([In] int Index);
        [DispId(3)]
        void Add([In, MarshalAs(UnmanagedType.BStr)] string NewRegExp);
    }

    [Guid("F2C04F92-DE32-4407-A6CD-775ED5636C2D"), 
        TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public partial interface ICscRepresentations
    {
        [DispId(3)]
        void Append([MarshalAs(UnmanagedType.Interface)] CscRepresentation pRepresentation);

        /// <summary>
        /// Entries are removed by type name here, but fetched by position through get_ItemByIndex.
        /// </summary>
        [DispId(4)]
        void Remove([MarshalAs(UnmanagedType.BStr)] string RepTypeName);
        /// <summary>
        /// The returned pointer is wrapped in a runtime callable wrapper. Callers may need
        /// Marshal.ReleaseComObject when they must free it deterministically.
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscRepresentation get_ItemByIndex(int Index);
        [DispId(6)]
        void Clear();
    }

    /// <summary>
    /// Neither GetString nor get_StringByKey is marked FHidden, though both look up strings.
    /// GetString takes a VARIANT key at DispId 0, so late-bound callers reach it as the object's
    /// default value.
    /// </summary>
    [ComImport]
    [Guid("F5081AA7-5577-4648-A96D-50FE4A8B1786"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscResources
    {
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetString([MarshalAs(UnmanagedType.Struct)] object Key);
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(1)]
        void Clear();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(3)]
        void Add([In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string Default);
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_KeyByIndex([In] int Index);
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_StringByIndex([In] int Index);
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_StringByKey([In, MarshalAs(UnmanagedType.BStr)] string Key);
        [DispId(8)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocalizations GetStringLocalizations([In] int Index);
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(9)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocalizations GetStringLocalizationsClone([In] int Index);
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(10)]
        void SetStringLocalizations([In] int Index,
            [In, MarshalAs(UnmanagedType.Interface)] CscLocalizations pLocalizations);

        /// <summary>
        /// The int crosses as a plain 32-bit value with no marshaling beyond copying.
        /// </summary>
        [DispId(11)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        int GetFoxStringResources();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(12)]
        void SetFoxStringResources([In] int pFoxStringResources);
    }

    [ComImport]
    [Guid("1287E1C9-FDB6-4A2D-AE63-050811D7D6F3"), 
        TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscResult : ICscRepresentation
    {
        /// <summary>
        /// The getter and setter share DispId 103, so late-bound callers see one indexed property
        /// and tell them apart by invoke kind. Through the vtable, they remain two separate slots
        /// in declaration order.
        /// </summary>
        [DispId(103)]
        float get_BestConfidence(int Index);
        [DispId(103)]
        void set_BestConfidence(int Index,  [In] float pConfidence);

        [DispId(104)]
        int get_BestClassId(int Index);

        [DispId(105)]
        void Initialize([In] int ClassCount);

        /// <summary>
        /// CscResultType crosses as the enum's underlying integer.
        /// </summary>
        [DispId(106)]
        CscResultType get_ResultType([In] int ClassID);

        [DispId(107)]
        void SetResultItem([In] int ClassID, [In] float Confidence, [In] CscResultType ResultType);

        [DispId(109)]
        int get_FinalClassId([In] int Index);

        [DispId(110)]
        CscResultType get_BestResultType([In] int Index);

        /// <summary>
        /// Unlike BestConfidence, this getter and SetPageLevelConfidence are separate methods with
        /// distinct DispIds. Both are keyed by class ID and page type.
        /// </summary>
        [DispId(111)]
        float GetPageLevelConfidence([In] int ClassID, [In] CscResultType PageType);

        [DispId(112)]
        void SetPageLevelConfidence([In] int ClassID, [In] CscResultType PageType, [In] float Confidence);

        [DispId(113)]
        void InitializeAsPageResult();
    }

    [ComImport]
    [Guid("0B7B0B3E-2D7F-4BA1-9453-293D27B673F6"), 
        TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscResultMatrixExceptions
    {
        /// <summary>
        /// Lookup needs both class IDs, while removal goes by index or by a single class ID.
        /// </summary>
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscResultMatrixException get_Item([In] int DestinationClassID, [In] int SourceClassID);
        [DispId(2)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscResultMatrixException pNewResultMatrixException);
        [DispId(3)]
        void RemoveByIndex([In] int Index);
        [DispId(4)]
        void RemoveByClassId([In] int ClassID);
        [DispId(6)]
        void Clear();
    }

    /// <summary>
    /// DefaultMember names ItemByName, which sits at DispId 0. Indexing the object by a string in
    /// late-bound or VB-style code therefore resolves to a lookup by name.
    /// </summary>
    [ComImport]
    [DefaultMember("ItemByName"), 
        Guid("51537C98-36E4-4604-83E3-0A1D9D4D143D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscSQLCells
    {
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLCell ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLCell ItemByIndex([In] int Index);
    }

    [ComImport]
    [Guid("8F160451-46B7-4A05-B173-8CC122AE62A8"), 
        TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscSQLDataTable
    {
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLTableField FieldByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLTableField FieldByIndex([In] int Index);
        /// <summary>
        /// FieldCount is declared as a method, so callers invoke it rather than read a property.
        /// </summary>
        [DispId(6)]
        int FieldCount();
        /// <summary>
        /// Each call returns an interface pointer wrapped for managed use.
        /// </summary>
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSQLQuery CreateQuery();
    }
}
