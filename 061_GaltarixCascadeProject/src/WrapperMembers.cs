// Members that a ...Class coclass and its I... interfaces hold on one side only (the cuts of the type library
// differ): each is added to the other side, so that every class implements its interfaces. Further, members
// that C# callers reach in the form C# can declare (get_X for an indexed property), and members of interfaces
// that another library's classes implement (ICscView: the AFC classifiers).
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public partial interface ICscDateFormatter
    {
        /// <summary>
        /// FHidden keeps Clone out of type-library browsers, but late-bound callers still reach it
        /// through DispId 997. The returned COM interface pointer is wrapped as the general
        /// ICscFieldFormatter. Getting back to date-specific members takes a cast, which the
        /// runtime answers with a QueryInterface on the new object; a refusal surfaces as
        /// InvalidCastException.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(997)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscFieldFormatter Clone();

        /// <summary>
        /// [In] marshals the reference into the call only, so nothing the callee does to the
        /// argument flows back. Because pOther has the general type ICscFieldFormatter, any
        /// formatter compiles here. Whether a formatter of another kind is accepted is decided by
        /// the COM object when the call runs, and a failing HRESULT becomes a managed exception.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(998)] 
        void Copy([MarshalAs(UnmanagedType.Interface)][In] ICscFieldFormatter pOther);

        /// <summary>
        /// This overloads object.Equals and does not replace it. An argument whose static type is
        /// ICscFieldFormatter, or an interface derived from it, binds here and reaches DispId 999.
        /// An argument typed object binds to object.Equals and never reaches the COM object.
        /// </summary>
        [DispId(999)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        bool Equals([MarshalAs(UnmanagedType.Interface)][In] ICscFieldFormatter pOther);
    }

    public partial interface ICscDateValidation
    {
        /// <summary>
        /// DispIds are scoped to one interface, so 997 here names this interface's own Clone and
        /// does not clash with the 997 of ICscDateFormatter. The result is the general
        /// ICscValidationMethod, so date-validation members need a cast, with the same
        /// QueryInterface step.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(997)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscValidationMethod Clone();

        /// <summary>
        /// The argument's static type is the general validation-method interface, so any validation
        /// method compiles as pOther; acceptance is decided by the object at DispId 998.
        /// </summary>
        [DispId(998)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        void Copy([MarshalAs(UnmanagedType.Interface)][In] ICscValidationMethod pOther);

        /// <summary>
        /// As with the formatter's Equals, only an argument statically typed ICscValidationMethod,
        /// or narrower, selects this overload and reaches DispId 999. An object-typed value falls
        /// through to object.Equals.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(999)] 
        bool Equals([MarshalAs(UnmanagedType.Interface)][In] ICscValidationMethod pOther);
    }

    public partial interface ICscDictionaries
    {
        /// <summary>
        /// Takes and returns nothing, so a caller sees only success or an exception: COM interop
        /// turns a failing HRESULT from DispId 13 into a managed exception.
        /// </summary>
        [DispId(13)] 
        void AutoUpdate();
    }

    public partial interface ICscDictionary
    {
        /// <summary>
        /// Parameterless member at DispId 16. Like AutoUpdate, it can report failure only by
        /// throwing.
        /// </summary>
        [DispId(16)] 
        void ImportDictionary2();

        /// <summary>
        /// Unlike the formatter and validation Clone members, this one takes the project the copy
        /// is made for. It also returns the concrete CscDictionary type, so dictionary members can
        /// be used on the result without a cast.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(997)] 
        CscDictionary Clone([MarshalAs(UnmanagedType.Interface)][In] CscProject pProject);

        /// <summary>
        /// pOther has the concrete CscDictionary type here, so only dictionary wrappers compile as
        /// the argument; it crosses as an interface pointer, in only.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(998)] 
        void Copy([MarshalAs(UnmanagedType.Interface)][In] CscDictionary pOther);

        /// <summary>
        /// Binds only for arguments statically typed CscDictionary. Any object-typed argument goes
        /// to object.Equals and never reaches DispId 999.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(999)] 
        bool Equals([MarshalAs(UnmanagedType.Interface)][In] CscDictionary pOther);
    }

    public partial interface ICscDocStructureRules
    {
        /// <summary>
        /// Name crosses as a BSTR. A managed null becomes a null BSTR pointer and "" becomes a
        /// zero-length BSTR, so the object receives two distinct values; what it does with either,
        /// or with a name matching no rule, is decided on the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)] 
        void RemoveByName([In(), MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial interface ICscProjectLicensing
    {
        /// <summary>
        /// Every parameter is a C# long, so each threshold crosses as a 64-bit integer. An int
        /// argument widens implicitly, while a larger 64-bit value is passed unchanged rather than
        /// cut down. The member is hidden yet still reachable by DispId 10.
        /// </summary>
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.InteropServices.DispId(10)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void SetLicenseWarningThreshold([System.Runtime.InteropServices.In] long OCRLicenses, [System.Runtime.InteropServices.In] long ClassificationLicenses, [System.Runtime.InteropServices.In] long ExtractionLicenses);

        /// <summary>
        /// The widths are mixed: VolumeID is a 32-bit int while Licenses is a 64-bit long. A caller
        /// holding both as int therefore gets an implicit widening for Licenses only.
        /// </summary>
        [System.Runtime.InteropServices.DispId(13)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void SetVolumeLicenseWarningThreshold([System.Runtime.InteropServices.In] int VolumeID, [System.Runtime.InteropServices.In] long Licenses);

        /// <summary>
        /// The three text arguments go in as BSTRs. The marshaler copies the returned BSTR into a
        /// managed string and frees it, so the caller holds only the managed copy. ExpirationDate
        /// is plain text, so any date formatting is the caller's, and CheckSum is a 32-bit int
        /// passed by value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(14)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        string GetApplicationSecret([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CompanyName, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DeveloperName, [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ExpirationDate, [System.Runtime.InteropServices.In] int CheckSum);
    }

    public partial interface ICscRegExpValidation
    {
        /// <summary>
        /// The fully qualified attribute names mean the same as the short forms used elsewhere,
        /// since the using directives import both namespaces. MethodImpl InternalCall marks the
        /// body as supplied by the runtime rather than by C# code.
        /// </summary>
        [System.Runtime.InteropServices.DispId(997)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        ICscValidationMethod Clone();

        /// <summary>
        /// pOther is marshaled in only, as an interface pointer of the general validation-method
        /// type, at DispId 998.
        /// </summary>
        [System.Runtime.InteropServices.DispId(998)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void Copy([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscValidationMethod pOther);

        /// <summary>
        /// The overload rule is the same as for the other Equals members: only a statically typed
        /// ICscValidationMethod argument reaches DispId 999.
        /// </summary>
        [System.Runtime.InteropServices.DispId(999)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        bool Equals([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscValidationMethod pOther);
    }

    public partial interface ICscResult
    {
        /// <summary>
        /// The object hands back a BSTR. The marshaler copies it into a new managed string and then
        /// frees the BSTR, so nothing native is left for the caller to release.
        /// </summary>
        [System.Runtime.InteropServices.DispId(114)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        string SaveAsXmlString();

        /// <summary>
        /// pVal goes in as a BSTR under DispId 115, the number right after SaveAsXmlString's 114.
        /// Whether a string saved by one loads back unchanged through the other is decided by the
        /// object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(115)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void LoadFromXmlString([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string pVal);
    }

    public partial interface ICscValidationRule
    {
        /// <summary>
        /// 0x1b is DispId 27 in decimal. The comma-separated attribute list is equivalent to two
        /// bracketed attributes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x1b)] 
        void ResetAllDependentFields();
    }

    public partial interface ICscNumberFormatter
    {
        /// <summary>
        /// The DispIds 997 to 999 for Clone, Copy and Equals repeat the pattern of the date
        /// formatter. The result is the general ICscFieldFormatter wrapper.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(997)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscFieldFormatter Clone();

        /// <summary>
        /// The comma form [MarshalAs(...), In] is equivalent to writing each attribute in its own
        /// brackets, as the date formatter does.
        /// </summary>
        [DispId(998)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        void Copy([MarshalAs(UnmanagedType.Interface), In] ICscFieldFormatter pOther);

        /// <summary>
        /// An argument statically typed ICscFieldFormatter binds here, and an object-typed one
        /// binds to object.Equals.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(999)] 
        bool Equals([MarshalAs(UnmanagedType.Interface), In] ICscFieldFormatter pOther);
    }

    public partial interface ICscPercentageFormatter
    {
        /// <summary>
        /// Attribute order, inside or across brackets, carries no meaning. This DispId-first form
        /// therefore declares the same marshaling as the Clone members above.
        /// </summary>
        [DispId(997)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscFieldFormatter Clone();

        /// <summary>
        /// Copy for the percentage formatter at DispId 998; the argument is the general formatter
        /// interface, marshaled in only.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(998)] 
        void Copy([MarshalAs(UnmanagedType.Interface), In] ICscFieldFormatter pOther);

        /// <summary>
        /// DispId 999, with the same overload rule as the other formatters' Equals.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(999)] 
        bool Equals([MarshalAs(UnmanagedType.Interface), In] ICscFieldFormatter pOther);
    }

    public partial interface ICscMultiFieldScriptValidation
    {
        /// <summary>
        /// The multi-field script validation uses DispIds 997 to 999 too. Its Clone result is typed
        /// as the general ICscValidationMethod.
        /// </summary>
        [DispId(997)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [return: MarshalAs(UnmanagedType.Interface)] 
        ICscValidationMethod Clone();

        /// <summary>
        /// pOther compiles for any validation method, since its static type is the general
        /// interface.
        /// </summary>
        [DispId(998)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        void Copy([MarshalAs(UnmanagedType.Interface), In] ICscValidationMethod pOther);

        /// <summary>
        /// Only an ICscValidationMethod-typed argument reaches DispId 999.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(999)] 
        bool Equals([MarshalAs(UnmanagedType.Interface), In] ICscValidationMethod pOther);
    }

    public partial interface ICscTableModels
    {
        /// <summary>
        /// The key goes across as a BSTR string, not as a System.Guid, so a caller holding a Guid
        /// must format it first. This declaration does not fix which text format the object
        /// expects. MethodCodeType.Runtime states that the runtime supplies the implementation.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscTableModel get_ItemByGuid([In, MarshalAs(UnmanagedType.BStr)] string GUID);
    }

    public partial interface ICscValidationButton
    {
        /// <summary>
        /// Column headers are keyed by ColHeaderName. 0x29 and 0x2a are DispIds 41 and 42: the read
        /// and the write of one header's display name.
        /// </summary>
        [DispId(0x29), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] 
        string GetColHeaderDisplayName([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName);

        /// <summary>
        /// Both strings go in as BSTRs and nothing is returned, so an unknown header name can only
        /// show up as an exception.
        /// </summary>
        [DispId(0x2a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void SetColHeaderDisplayName([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName, [In, MarshalAs(UnmanagedType.BStr)] string NewVal);

        /// <summary>
        /// 0x2b and 0x2c (43 and 44) pair the same way for localizations. The returned interface
        /// pointer is wrapped as CscLocalizations.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2b)] [return: MarshalAs(UnmanagedType.Interface)] 
        CscLocalizations GetColHeaderLocalizations([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName);

        /// <summary>
        /// pNewVal goes in as an interface pointer. A null reference is sent as a null pointer, and
        /// how the object treats that is its own decision.
        /// </summary>
        [DispId(0x2c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void SetColHeaderLocalizations([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName, [In, MarshalAs(UnmanagedType.Interface)] CscLocalizations pNewVal);

        /// <summary>
        /// 0x2d is DispId 45; it takes no arguments.
        /// </summary>
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void ClearColumnHeaders();

        /// <summary>
        /// 0x2e is DispId 46. This sets name, display name and localizations in one call, where the
        /// members above need two setters after the header exists.
        /// </summary>
        [DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        void AddColumnHeader([In, MarshalAs(UnmanagedType.BStr)] string ColHeaderName, [In, MarshalAs(UnmanagedType.BStr)] string ColDisplayName, [In, MarshalAs(UnmanagedType.Interface)] CscLocalizations pLocalizations);
    }

    public partial interface ICscLocatorDef
    {
        /// <summary>
        /// force is marked Optional and marshaled as a VARIANT (UnmanagedType.Struct on object).
        /// When a C# caller omits it, the compiler passes Type.Missing. COM interop sends that as a
        /// VARIANT of type VT_ERROR holding DISP_E_PARAMNOTFOUND, the usual signal for an omitted
        /// argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void AssignLocatorMethod([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscExtractionMethod pLocatorMethod, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object force);

        /// <summary>
        /// Only the optional force VARIANT is taken. Leaving it off follows the same Type.Missing
        /// path as in AssignLocatorMethod, at DispId 7.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void RemoveLocatorMethod([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object force);

        /// <summary>
        /// FileName and ImportPath go in as BSTRs in that order, and the optional force comes last
        /// so it can be left off. Both names are strings, so swapping them still compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(18)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void ImportLocatorMethod([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ImportPath, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object force);

        /// <summary>
        /// There is no [In] attribute, but an interface-pointer parameter passed by value goes in
        /// by default. The marshaling is therefore the same as for members that state [In]. The
        /// member is hidden, at DispId 24.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)] [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void InitXDocField([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocField pVal);

        /// <summary>
        /// Returns the definition as the concrete CscLocatorDef wrapper at DispId 26, so definition
        /// members can be used without a cast.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(26)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        CscLocatorDef GetDefinition();

        /// <summary>
        /// SpecialName and the get_ prefix give this the accessor form of an indexed property keyed
        /// by sub-field name. C# has no syntax for a non-default indexed property, so C# callers
        /// call get_SubFieldNameIndex(name) as a method and receive a 32-bit index.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(27)] [System.Runtime.CompilerServices.SpecialNameAttribute()] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        int get_SubFieldNameIndex([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string SubFieldName);

        /// <summary>
        /// The bool result says whether the sub-fields passed, and the error text comes back
        /// through the out BSTR, which the marshaler copies and frees. What pErrorMessage holds
        /// when the result is true is decided by the object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(29)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        bool ValidateSubFields([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pErrorMessage);

        /// <summary>
        /// Takes the project the copy is made for, as the dictionary's Clone does, and returns the
        /// concrete CscLocatorDef.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(997)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        CscLocatorDef Clone([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscProject pProject);

        /// <summary>
        /// pOther has the concrete CscLocatorDef type, so only locator-definition wrappers compile
        /// here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(998)] [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void Copy([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscLocatorDef pOther);

        /// <summary>
        /// Reaches DispId 999 only for arguments statically typed CscLocatorDef. Other arguments
        /// bind to object.Equals.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(999)] [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        bool Equals([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscLocatorDef pOther);
    }

    public partial interface ICscLocatorDefs
    {
        /// <summary>
        /// Index and the new locator go in as a 32-bit int and an interface pointer. Which index
        /// values are accepted, including whether one past the last position appends, is decided by
        /// the object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)] [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void Insert([System.Runtime.InteropServices.InAttribute()] int Index, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscLocatorDef pNewLocator);

        /// <summary>
        /// locatorIndex picks the locator. The result is wrapped as CscLocatorFieldInfos at DispId
        /// 17.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(17)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        CscLocatorFieldInfos GetSimpleFieldInfosForLocator([System.Runtime.InteropServices.InAttribute()] int locatorIndex);
    }

    public partial interface ICscModelColumns
    {
        /// <summary>
        /// This is the same lookup-by-GUID-string shape as ICscTableModels.get_ItemByGuid, at
        /// DispId 9 and with SpecialName. That attribute only sets the special-name flag in
        /// metadata, so C# callers still use the full method name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.CompilerServices.SpecialNameAttribute()] [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        CscModelColumn get_ItemByGuid([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string GUID);
    }

    public partial interface ICscProject
    {
        /// <summary>
        /// Removes by position. bRemove and bReplace are independent flags, so all four
        /// combinations compile, and their effect is decided by the object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(106)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void RecogProfilesRemoveItem( [System.Runtime.InteropServices.In()] int Index, [System.Runtime.InteropServices.In()] bool bRemove, [System.Runtime.InteropServices.In()] bool bReplace);

        /// <summary>
        /// Takes the same flags but is keyed by ID rather than position. Index and ID are both
        /// 32-bit ints, so passing one where the other is expected compiles unnoticed.
        /// </summary>
        [System.Runtime.InteropServices.DispId(107)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void RecogProfilesRemoveItemById( [System.Runtime.InteropServices.In()] int ID, [System.Runtime.InteropServices.In()] bool bRemove, [System.Runtime.InteropServices.In()] bool bReplace);

        /// <summary>
        /// The benchmark document-set paths are reached only through index-based members. DispIds
        /// 269 to 273 are get, set, remove, add and count, in that order.
        /// </summary>
        [System.Runtime.InteropServices.DispId(269)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
        string GetDocSetPathBenchmarksByIndex([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Replaces the path at Index with DocSetPath. Both arguments go in only, and nothing is
        /// returned.
        /// </summary>
        [System.Runtime.InteropServices.DispId(270)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void SetDocSetPathBenchmarksByIndex( [System.Runtime.InteropServices.In()] int Index, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DocSetPath);

        /// <summary>
        /// Removes the entry at Index. Read the count again afterwards rather than reusing a value
        /// taken before the call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(271)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void RemoveDocSetPathBenchmarksByIndex([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Add takes only the path and returns no index.
        /// </summary>
        [System.Runtime.InteropServices.DispId(272)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void AddDocSetPathBenchmarks([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DocSetPath);

        /// <summary>
        /// Returns the number of entries as a 32-bit int. A loop over the ByIndex members should
        /// read it again after any Add or Remove, since those change the list mid-loop.
        /// </summary>
        [System.Runtime.InteropServices.DispId(273)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        int GetDocSetPathBenchmarksCount();

        /// <summary>
        /// The test-document paths mirror the benchmark list with each DispId 5 higher. Get 269
        /// becomes 274, set 270 becomes 275, remove 271 becomes 276, add 272 becomes 277 and count
        /// 273 becomes 278.
        /// </summary>
        [System.Runtime.InteropServices.DispId(274)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
        string GetDocSetPathTestDocumentsByIndex([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Set at 275, the test-document counterpart of SetDocSetPathBenchmarksByIndex at 270.
        /// </summary>
        [System.Runtime.InteropServices.DispId(275)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void SetDocSetPathTestDocumentsByIndex( [System.Runtime.InteropServices.In()] int Index, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DocSetPath);

        [System.Runtime.InteropServices.DispId(276)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void RemoveDocSetPathTestDocumentsByIndex([System.Runtime.InteropServices.In()] int Index);

        /// <summary>
        /// Add at 277; as with the benchmark list, no index comes back.
        /// </summary>
        [System.Runtime.InteropServices.DispId(277)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void AddDocSetPathTestDocuments([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DocSetPath);

        /// <summary>
        /// Count at 278 bounds the test-document list, just as 273 bounds the benchmark list.
        /// </summary>
        [System.Runtime.InteropServices.DispId(278)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        int GetDocSetPathTestDocumentsCount();

        /// <summary>
        /// The training set goes in as an interface pointer. The call returns nothing, so a failed
        /// training run can only surface as an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispId(284)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void TrainClassification([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscTrainingSet pTrainset);

        /// <summary>
        /// Three getters at DispIds 285 to 287 return the top-level classifiers as ICscView. Each
        /// Create is 3 higher and each Delete 6 higher, so the layout classifier uses 285, 288 and
        /// 291.
        /// </summary>
        [System.Runtime.InteropServices.DispId(285)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        ICscView GetTopLevelLayoutClassifier();

        /// <summary>
        /// The content classifier follows the same scheme: get 286, create 289, delete 292.
        /// </summary>
        [System.Runtime.InteropServices.DispId(286)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        ICscView GetTopLevelContentClassifier();

        /// <summary>
        /// The instruction classifier uses get 287, create 290 and delete 293.
        /// </summary>
        [System.Runtime.InteropServices.DispId(287)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        ICscView GetTopLevelInstructionClassifier();

        /// <summary>
        /// The create members take no arguments and return nothing. A caller fetches the new
        /// classifier afterwards with the matching getter.
        /// </summary>
        [System.Runtime.InteropServices.DispId(288)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void CreateTopLevelLayoutClassifier();

        [System.Runtime.InteropServices.DispId(289)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void CreateTopLevelContentClassifier();

        [System.Runtime.InteropServices.DispId(290)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void CreateTopLevelInstructionClassifier();

        /// <summary>
        /// The delete members likewise take no arguments. Any ICscView wrapper the caller still
        /// holds for that classifier keeps its reference; what calls on it then do is decided by
        /// the object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(291)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void DeleteTopLevelLayoutClassifier();

        [System.Runtime.InteropServices.DispId(292)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void DeleteTopLevelContentClassifier();

        [System.Runtime.InteropServices.DispId(293)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void DeleteTopLevelInstructionClassifier();

        /// <summary>
        /// The property-page container and the view both go in as interface pointers. Because all
        /// of them are typed ICscView, any of the three top-level classifiers or the settings
        /// template at DispId 298 compiles as pView.
        /// </summary>
        [System.Runtime.InteropServices.DispId(296)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void DisplayViewProperties( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscPPGContainer pPPGContainer, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscView pView);

        /// <summary>
        /// The settings template uses DispId 298 with create at 299 and delete at 300, in the same
        /// get, create, delete order as the classifiers.
        /// </summary>
        [System.Runtime.InteropServices.DispId(298)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        ICscView GetTDSSettingsTemplate();

        [System.Runtime.InteropServices.DispId(299)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void CreateTDSSettingsTemplate();

        [System.Runtime.InteropServices.DispId(300)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void DeleteTDSSettingsTemplate();

        /// <summary>
        /// The document set goes in as an interface pointer and the classifier is named by a BSTR,
        /// so a misspelt name compiles and is judged only by the object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(301)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void ClassifyNodeWithClassifier( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscDocumentSet pDocumentSet, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassifierName);

        /// <summary>
        /// Hidden and parameterless; it returns nothing to the caller.
        /// </summary>
        [System.Runtime.InteropServices.DispId(305)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void DumpViewSettings();

        /// <summary>
        /// bCancel is ref with In, Out and VariantBool, so it crosses both ways as a 16-bit
        /// VARIANT_BOOL (true is -1, false is 0) and a value set by the object is visible after
        /// return. sMessage is out only, so its previous value is not sent. CloseMode passes as its
        /// underlying integer.
        /// </summary>
        [System.Runtime.InteropServices.DispId(314)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void RaiseEventBatchInteractiveClosing( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXRootFolder, [System.Runtime.InteropServices.In()] CscBatchCloseMode CloseMode, [System.Runtime.InteropServices.Out()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)] ref bool bCancel, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string sMessage);

        /// <summary>
        /// Hidden member at DispId 316. It takes the new set name as a BSTR and returns nothing.
        /// </summary>
        [System.Runtime.InteropServices.DispId(316)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void SetActiveConfigurationSet([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewVal);

        /// <summary>
        /// The ref string[] with In and Out crosses as a SAFEARRAY of BSTR. On return the caller's
        /// variable receives a managed array built from the returned SAFEARRAY, and its length can
        /// differ from the array passed in.
        /// </summary>
        [System.Runtime.InteropServices.DispId(318)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void RaiseEventBeforeSortDocuments( [System.Runtime.InteropServices.Out()] [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)] ref string[] ppDocumentsSortOrder);

        /// <summary>
        /// Takes a training set like TrainClassification at 284, but sits at DispId 321.
        /// </summary>
        [System.Runtime.InteropServices.DispId(321)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void TrainContentClassifiers([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscTrainingSet pTrainset);

        /// <summary>
        /// The enum passes as its underlying integer, so an undefined value produced by a cast is
        /// still sent unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispId(322)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void LoadClassifiers([System.Runtime.InteropServices.In()] CscClassifierLoadLocation loadLocation);

        /// <summary>
        /// Takes no input and returns a bool at DispId 324.
        /// </summary>
        [System.Runtime.InteropServices.DispId(324)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        bool IsClassifcationActive();

        /// <summary>
        /// Takes the same CscClassifierLoadLocation argument as LoadClassifiers, at DispId 325.
        /// </summary>
        [System.Runtime.InteropServices.DispId(325)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void RefreshClassifiers([System.Runtime.InteropServices.In()] CscClassifierLoadLocation loadLocation);

        /// <summary>
        /// Hidden; the project text goes in as a BSTR. There is no [In], but a string passed by
        /// value goes in only anyway.
        /// </summary>
        [System.Runtime.InteropServices.DispId(326)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void LoadFromString([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string projectXml);

        /// <summary>
        /// Hidden counterpart at DispId 327. The returned BSTR is copied into a managed string and
        /// freed by the marshaler.
        /// </summary>
        [System.Runtime.InteropServices.DispId(327)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        string SaveToString();

        /// <summary>
        /// sClassname and bCancel are plain ref, so both flow in and back out. bCancel has no
        /// MarshalAs, so it uses COM interop's default for bool, which is also VARIANT_BOOL.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.DispId(328)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void RaiseEventBeforeCopyPageToNewDocument( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, [System.Runtime.InteropServices.In()] int SrcPageIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);

        /// <summary>
        /// Both XDocInfo objects and the source page index go in only, and nothing comes back,
        /// unlike the Before member's ref parameters.
        /// </summary>
        [System.Runtime.InteropServices.DispId(329)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void RaiseEventAfterCopyPageToNewDocument( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, [System.Runtime.InteropServices.In()] int SrcPageIndex, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo);

        /// <summary>
        /// The file name and the configuration set name are both strings, so their order is the
        /// only guard against a swap.
        /// </summary>
        [System.Runtime.InteropServices.DispId(331)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void LoadConfiguration( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string configSetName);

        /// <summary>
        /// Hidden and parameterless, at DispId 332.
        /// </summary>
        [System.Runtime.InteropServices.DispId(332)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void RefreshScripts();

        /// <summary>
        /// Both arguments are BSTRs, key first and password second. A swap compiles because both
        /// are strings.
        /// </summary>
        [System.Runtime.InteropServices.DispId(334)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void SaveProtectedProjectPassword( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Password);

        /// <summary>
        /// Has the same argument shape as SaveProtectedProjectPassword at 334 and returns a bool,
        /// at DispId 335.
        /// </summary>
        [System.Runtime.InteropServices.DispId(335)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        bool ValidateProtectedProjectPassword( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Password);

        /// <summary>
        /// ProtectFile at 337 and UnprotectFile at 338 both take the key first and the file name
        /// second.
        /// </summary>
        [System.Runtime.InteropServices.DispId(337)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void ProtectFile( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        [System.Runtime.InteropServices.DispId(338)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void UnprotectFile( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Takes only the key, at DispId 339.
        /// </summary>
        [System.Runtime.InteropServices.DispId(339)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void FinalizeUnprotectProject([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string secretKey);

        /// <summary>
        /// Hidden and parameterless, at DispId 340.
        /// </summary>
        [System.Runtime.InteropServices.DispId(340)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void LoadProtectedProjectKeys();

        /// <summary>
        /// The token goes in as an interface pointer of type ICscDecryptionToken.
        /// </summary>
        [System.Runtime.InteropServices.DispId(341)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void UnlockToken([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscDecryptionToken pDecryptionToken);

        /// <summary>
        /// ResetNlpProxy at 342 returns nothing, and IsNlpProxyRunning at 343 returns a bool, so
        /// they are the pair a caller uses to act and then check.
        /// </summary>
        [System.Runtime.InteropServices.DispId(342)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void ResetNlpProxy();

        [System.Runtime.InteropServices.DispId(343)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        bool IsNlpProxyRunning();

        /// <summary>
        /// Returns a bool and sends the class name back through an out BSTR. What ClassName holds
        /// when the result is false is decided by the object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(345)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        bool IsLocatorFeatureIdUsed( [System.Runtime.InteropServices.In()] int locatorFeatureId, [System.Runtime.InteropServices.Out()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string ClassName);

        /// <summary>
        /// Another training entry point with the same CscTrainingSet argument, at DispId 346.
        /// </summary>
        [System.Runtime.InteropServices.DispId(346)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void TrainTDSPageClassifiers([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscTrainingSet pTrainset);

        /// <summary>
        /// maxSize is a 32-bit int. handleImagesBitonal is forced to VARIANT_BOOL, so true crosses
        /// as -1 (0xFFFF) and false as 0.
        /// </summary>
        [System.Runtime.InteropServices.DispId(350)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void CreateThumbnails( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXFolder pXRootFolder, [System.Runtime.InteropServices.In()] int maxSize, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)] bool handleImagesBitonal);

        /// <summary>
        /// Get and set share DispId 353 because they are the two accessors of one indexed property
        /// keyed by Name. C# cannot declare that, so they appear as methods and the getter returns
        /// a managed copy of the BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispId(353)] [System.Runtime.CompilerServices.SpecialName] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        string get_ServiceEndpoints([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);

        /// <summary>
        /// The value comes after the key, matching the COM put accessor's order, where the new
        /// value follows the index arguments. set_ServiceEndpoints(name, value) therefore writes
        /// the entry that get_ServiceEndpoints(name) reads.
        /// </summary>
        [System.Runtime.InteropServices.DispId(353)] [System.Runtime.CompilerServices.SpecialName] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)] 
        void set_ServiceEndpoints( [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string pVal);

        /// <summary>
        /// FilePath goes in as a BSTR, and nothing is returned at DispId 356.
        /// </summary>
        [System.Runtime.InteropServices.DispId(356)] [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] 
        void SaveAllScripts([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FilePath);
    }

    public partial class CscProjectLicensingClass
    {
        /// <summary>
        /// Takes three 32-bit int thresholds in the order OCR, classification, extraction at DispId
        /// 10. virtual lets a subclass override the member, and extern with InternalCall leaves the
        /// body to the runtime.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(10)] 
        public virtual extern void SetLicenseWarningThreshold([In] int OCRLicenses, [In] int ClassificationLicenses, [In] int ExtractionLicenses);

        /// <summary>
        /// Both VolumeID and Licenses are 32-bit ints here, at DispId 13.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(13)] 
        public virtual extern void SetVolumeLicenseWarningThreshold([In] int VolumeID, [In] int Licenses);

        /// <summary>
        /// The method: target puts MethodImpl on the compiler-generated add and remove accessors,
        /// so subscribing and unsubscribing run in the runtime, not in C# code. The blank line
        /// after the attribute does not detach it from the event.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectLicensingEvents_OCRLicenseVolumeWarningEventHandler OCRLicenseVolumeWarning;

        /// <summary>
        /// Each warning event has its own delegate type, so a delegate instance made for one cannot
        /// be attached to another. A method whose signature fits both delegate types can still be
        /// converted to each.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectLicensingEvents_ClassificationLicenseVolumeWarningEventHandler ClassificationLicenseVolumeWarning;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectLicensingEvents_ExtractionLicenseVolumeWarningEventHandler ExtractionLicenseVolumeWarning;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectLicensingEvents_LicenseVolumeWarningEventHandler LicenseVolumeWarning;

        /// <summary>
        /// FallbackToBackupServer and BackToPrimaryServer are separate events with separate
        /// delegate types, so a caller tracking both subscribes twice.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectLicensingEvents_FallbackToBackupServerEventHandler FallbackToBackupServer;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectLicensingEvents_BackToPrimaryServerEventHandler BackToPrimaryServer;
    }

    public partial class CscDatabaseClass
    {
        /// <summary>
        /// The database and dictionary classes both declare OnCopyImportFile, but with different
        /// delegate types (_ICscDatabaseEvents_ versus _ICscDictionaryEvents_). A delegate instance
        /// made for one cannot be added to the other.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _ICscDatabaseEvents_OnCopyImportFileEventHandler OnCopyImportFile;

        /// <summary>
        /// OnImportDatabase has its accessors supplied by the runtime, like OnCopyImportFile above.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _ICscDatabaseEvents_OnImportDatabaseEventHandler OnImportDatabase;
    }

    public partial class CscDictionaryClass
    {
        /// <summary>
        /// This dictionary event has the same name as the database one, but its handler type
        /// belongs to the dictionary event set.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _ICscDictionaryEvents_OnCopyImportFileEventHandler OnCopyImportFile;

        /// <summary>
        /// OnImportDictionary's add and remove also run in the runtime through the method: target.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _ICscDictionaryEvents_OnImportDictionaryEventHandler OnImportDictionary;
    }

    public partial class CscMultiFieldScriptValidationClass
    {
        /// <summary>
        /// Validate and ValidateFolderFields have distinct delegate types, so one handler method
        /// serves both only if its signature fits each.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _ICscMultiFieldScriptValidationEvents_ValidateEventHandler Validate;

        /// <summary>
        /// The blank line between attribute and event is insignificant; MethodImpl still applies to
        /// this event's accessors.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscMultiFieldScriptValidationEvents_ValidateFolderFieldsEventHandler ValidateFolderFields;
    }

    public partial class CscScriptFormatterClass
    {
        /// <summary>
        /// FormatDoubleField and FormatDateField are separate events with their own delegate types,
        /// so a script formatter handling both needs two subscriptions.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _ICscScriptFormatterEvents_FormatDoubleFieldEventHandler FormatDoubleField;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptFormatterEvents_FormatDateFieldEventHandler FormatDateField;
    }

    public partial class CscLocatorDefClass
    {
        /// <summary>
        /// This form takes no force argument. A caller that needs to pass force goes through
        /// ICscLocatorDef, whose member at the same DispId 6 takes it as an optional VARIANT.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void AssignLocatorMethod([In, MarshalAs(UnmanagedType.Interface)] ICscExtractionMethod pLocatorMethod);

        /// <summary>
        /// Parameterless form at DispId 7, where the ICscLocatorDef member at 7 has the optional
        /// force.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)] 
        public virtual extern void RemoveLocatorMethod();

        /// <summary>
        /// 0x12 is DispId 18, the same number ICscLocatorDef gives ImportLocatorMethod. This form
        /// takes only the two strings.
        /// </summary>
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void ImportLocatorMethod([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string ImportPath);

        /// <summary>
        /// OnPropertyChanged here is typed by the locator-definition event set, so it is not
        /// interchangeable with the project's OnPropertyChanged.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscLocatorDefEvents_OnPropertyChangedEventHandler OnPropertyChanged;
    }

    public partial class CscProjectClass
    {
        /// <summary>
        /// Nine arguments, several of the same type: three strings, then int, bool, int, int, bool,
        /// bool. Swapping MaxFields, CheckSum and Type, or any two of the bools, compiles
        /// unnoticed, so the order must be kept.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(69)] 
        public virtual extern bool ValidateLicense([In, MarshalAs(UnmanagedType.BStr)] string HardwareKey, [In, MarshalAs(UnmanagedType.BStr)] string CustomerName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int MaxFields, [In] bool ClsOnly, [In] int CheckSum, [In] int Type, [In] bool LayoutCls, [In] bool AFC);

        /// <summary>
        /// Takes Index and bRemove at DispId 106.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(106)] 
        public virtual extern void RecogProfilesRemoveItem([In] int Index, [In] bool bRemove);

        /// <summary>
        /// Takes ID and bRemove at DispId 107; as with ICscProject's members, an index passed as ID
        /// compiles.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(107)] 
        public virtual extern void RecogProfilesRemoveItemById([In] int ID, [In] bool bRemove);

        /// <summary>
        /// The first nine parameters match ValidateLicense in order, followed by six bools and a
        /// SoftwareVersion string, sixteen in all at DispId 113. With so many adjacent bools, named
        /// arguments guard against a shifted position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(113)] 
        public virtual extern bool ValidateLicense2([In, MarshalAs(UnmanagedType.BStr)] string HardwareKey, [In, MarshalAs(UnmanagedType.BStr)] string CustomerName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int MaxFields, [In] bool ClsOnly, [In] int CheckSum, [In] int Type, [In] bool LayoutCls, [In] bool AFC, [In] bool Finereader, [In] bool Kadmos, [In] bool TableLocator, [In] bool GroupLocators, [In] bool Validation, [In] bool CJK, [In, MarshalAs(UnmanagedType.BStr)] string SoftwareVersion);

        /// <summary>
        /// OnSave and OnLoad have their add and remove accessors supplied by the runtime, as every
        /// event in this class does.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_OnSaveEventHandler OnSave;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_OnLoadEventHandler OnLoad;

        /// <summary>
        /// TrainingDocument, TrainingStarted and TrainingDone each have their own delegate type, so
        /// subscribing to all three takes three separate handlers or conversions.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_TrainingDocumentEventHandler TrainingDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_TrainingStartedEventHandler TrainingStarted;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_TrainingDoneEventHandler TrainingDone;

        /// <summary>
        /// The classifying trio follows the same pattern as the training trio, with distinct
        /// delegate types per event.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_ClassifyingDocumentEventHandler ClassifyingDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_ClassifyingStartedEventHandler ClassifyingStarted;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_ClassifyingDoneEventHandler ClassifyingDone;

        /// <summary>
        /// DoEvents is an ordinary event here; its handler type fixes what a subscriber receives.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_DoEventsEventHandler DoEvents;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_ScriptWindowClosedEventHandler ScriptWindowClosed;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_PerformOCROnDemandEventHandler PerformOCROnDemand;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_XDocPageRotatedEventHandler XDocPageRotated;

        /// <summary>
        /// AskForWritePassword and AskForReadPassword are separate events, so a host answering both
        /// must subscribe to each.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_AskForWritePasswordEventHandler AskForWritePassword;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_AskForReadPasswordEventHandler AskForReadPassword;

        /// <summary>
        /// OnPropertyChanged and OnCollectionChanged are separate events with distinct delegate
        /// types.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_OnPropertyChangedEventHandler OnPropertyChanged;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_OnCollectionChangedEventHandler OnCollectionChanged;

        /// <summary>
        /// DictionaryAutoUpdated and DatabaseAutoUpdated each have their own delegate type in the
        /// project event set.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_DictionaryAutoUpdatedEventHandler DictionaryAutoUpdated;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_DatabaseAutoUpdatedEventHandler DatabaseAutoUpdated;

        /// <summary>
        /// ShowInKeyingModulesChanged is the last event of the project event set declared here.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscProjectEvents_ShowInKeyingModulesChangedEventHandler ShowInKeyingModulesChanged;
    }

    public partial class CscScriptBatchClass
    {
        /// <summary>
        /// Each Before and After event has its own delegate type, so a handler instance for
        /// BeforeSplitDocument cannot be attached to AfterSplitDocument. Every add and remove here
        /// is supplied by the runtime through the method: target.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _ICscScriptBatchEvents_BeforeSplitDocumentEventHandler BeforeSplitDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterSplitDocumentEventHandler AfterSplitDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeSplitFolderEventHandler BeforeSplitFolder;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterSplitFolderEventHandler AfterSplitFolder;

        /// <summary>
        /// The merge events for documents and folders come in Before and After pairs, four delegate
        /// types in all.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeMergeDocumentEventHandler BeforeMergeDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterMergeDocumentEventHandler AfterMergeDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeMergeFolderEventHandler BeforeMergeFolder;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterMergeFolderEventHandler AfterMergeFolder;

        /// <summary>
        /// The delete events cover page, document and folder, each with a Before and an After
        /// event.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeDeletePageEventHandler BeforeDeletePage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterDeletePageEventHandler AfterDeletePage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeDeleteDocumentEventHandler BeforeDeleteDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterDeleteDocumentEventHandler AfterDeleteDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeDeleteFolderEventHandler BeforeDeleteFolder;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterDeleteFolderEventHandler AfterDeleteFolder;

        /// <summary>
        /// The move events use the same Before and After layout for folder, document and page.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeMoveFolderEventHandler BeforeMoveFolder;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterMoveFolderEventHandler AfterMoveFolder;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeMoveDocumentEventHandler BeforeMoveDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterMoveDocumentEventHandler AfterMoveDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeMovePageEventHandler BeforeMovePage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterMovePageEventHandler AfterMovePage;

        /// <summary>
        /// The create and add events pair the same way for documents, folders and pages.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeCreateDocumentEventHandler BeforeCreateDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterCreateDocumentEventHandler AfterCreateDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeCreateFolderEventHandler BeforeCreateFolder;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterCreateFolderEventHandler AfterCreateFolder;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeAddPageEventHandler BeforeAddPage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterAddPageEventHandler AfterAddPage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeAddDocumentEventHandler BeforeAddDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterAddDocumentEventHandler AfterAddDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeCopyDocumentEventHandler BeforeCopyDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterCopyDocumentEventHandler AfterCopyDocument;

        /// <summary>
        /// BeforeCreateDocumentMovingPage and BeforeCreateFolderMovingDocument have delegate types
        /// distinct from BeforeCreateDocument and BeforeCreateFolder, so handlers for those do not
        /// receive these.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeCreateDocumentMovingPageEventHandler BeforeCreateDocumentMovingPage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeCreateFolderMovingDocumentEventHandler BeforeCreateFolderMovingDocument;

        /// <summary>
        /// Open and Close are events here, subscribed with += and -= like the others.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OpenEventHandler Open;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_CloseEventHandler Close;

        /// <summary>
        /// The class-change and confirm events pair Before and After with their own delegate types.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeChangeClassEventHandler BeforeChangeClass;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterChangeClassEventHandler AfterChangeClass;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeConfirmClassEventHandler BeforeConfirmClass;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterConfirmClassEventHandler AfterConfirmClass;

        /// <summary>
        /// The problem override and restore events exist for documents and folders, each as a
        /// separate event.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeOverrideDocumentProblemEventHandler BeforeOverrideDocumentProblem;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeRestoreDocumentProblemEventHandler BeforeRestoreDocumentProblem;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeOverrideFolderProblemEventHandler BeforeOverrideFolderProblem;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeRestoreFolderProblemEventHandler BeforeRestoreFolderProblem;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeRotatePageEventHandler BeforeRotatePage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterRotatePageEventHandler AfterRotatePage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeCopyPageEventHandler BeforeCopyPage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterCopyPageEventHandler AfterCopyPage;

        /// <summary>
        /// The On-prefixed events from here on are separate members from the Before and After ones
        /// of the same action, so subscribing to AfterAddDocument does not also subscribe to
        /// OnAddDocument.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnAddDocumentEventHandler OnAddDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnAddPageEventHandler OnAddPage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnCopyPageEventHandler OnCopyPage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnCopyDocumentEventHandler OnCopyDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnSplitDocumentEventHandler OnSplitDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnMovePageEventHandler OnMovePage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnMoveDocumentEventHandler OnMoveDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnDeletePageEventHandler OnDeletePage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnDeleteDocumentEventHandler OnDeleteDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnMergeDocumentEventHandler OnMergeDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnRotatePageEventHandler OnRotatePage;

        /// <summary>
        /// OnAcceptSuggestedClass, OnChangeConfidentClass, OnChangeSuggestedClass and
        /// OnClassChanged are four distinct events with distinct delegate types.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnAcceptSuggestedClassEventHandler OnAcceptSuggestedClass;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnChangeConfidentClassEventHandler OnChangeConfidentClass;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnChangeSuggestedClassEventHandler OnChangeSuggestedClass;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnClassChangedEventHandler OnClassChanged;

        /// <summary>
        /// InteractiveClosing's handler type comes from the script-batch event set.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_InteractiveClosingEventHandler InteractiveClosing;

        /// <summary>
        /// BeforeSortDocuments has its own delegate type, which fixes what a subscriber receives.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeSortDocumentsEventHandler BeforeSortDocuments;

        /// <summary>
        /// The copy-page-to-new-document events come in three forms, Before, After and On, each a
        /// separate subscription.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_BeforeCopyPageToNewDocumentEventHandler BeforeCopyPageToNewDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_AfterCopyPageToNewDocumentEventHandler AfterCopyPageToNewDocument;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _ICscScriptBatchEvents_OnCopyPageToNewDocumentEventHandler OnCopyPageToNewDocument;
    }

    public partial class CscSingleFieldScriptValidationClass
    {
        /// <summary>
        /// This Validate has the single-field event set's delegate type, so it is not
        /// interchangeable with the multi-field class's Validate.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _ICscSingleFieldScriptValidationEvents_ValidateEventHandler Validate;
    }

    public partial class CscExtractionMethodClass
    {
        /// <summary>
        /// The DispId sits on both the property and its get accessor. With no setter declared, Name
        /// is read-only to C# callers.
        /// </summary>
        [DispId(1)] 
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)] 
        public virtual extern string DisplayName { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Description has a getter and a setter. The param: target marshals the setter's value as
        /// an in BSTR, so assigning null sends a null BSTR.
        /// </summary>
        [DispId(3)] 
        public virtual extern string Description { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Read-only enum property; the value arrives as the enum's underlying integer.
        /// </summary>
        [DispId(4)] 
        public virtual extern CscExtractionFieldType RequiredFieldType { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] get; }

        /// <summary>
        /// SubFieldIndex has no [In], but a by-value int goes in only anyway.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] 
        public virtual extern bool SupportTraining(int SubFieldIndex);

        /// <summary>
        /// CanLocate and CanExtract are read-only bool properties at DispIds 9 and 10.
        /// </summary>
        [DispId(9)] 
        public virtual extern bool CanLocate { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(9)] get; }

        [DispId(10)] 
        public virtual extern bool CanExtract { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)] get; }

        /// <summary>
        /// The error text comes back through the out BSTR, which the marshaler copies and frees.
        /// The bool result says whether the definition passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)] 
        public virtual extern bool ValidateDefinition( [MarshalAs(UnmanagedType.BStr)] out string pErrorMessage);

        /// <summary>
        /// ConfigDll and ConfigClass are read-only strings, each a managed copy of a returned BSTR.
        /// </summary>
        [DispId(12)] 
        public virtual extern string ConfigDll { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(12)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(13)] 
        public virtual extern string ConfigClass { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(13)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// IndexerName renames the indexer to DisplayIcon in metadata, so C# callers write
        /// obj[true] while other languages see a DisplayIcon property taking one bool. The value is
        /// a pointer-sized handle, and ComAliasName records its COM alias.
        /// </summary>
        [IndexerName("DisplayIcon")] [DispId(15)] [ComAliasName("Galtarix.Cascade.Project.wireHICON")] 
        public virtual extern nint this[[In()] bool Valid] { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(15)] [return: ComAliasName("Galtarix.Cascade.Project.wireHICON")] get; }

        /// <summary>
        /// CanEvaluate is a read-only bool at DispId 16.
        /// </summary>
        [DispId(16)] 
        public virtual extern bool CanEvaluate { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(16)] get; }

        /// <summary>
        /// Returns how many input locators a sub-field has. This count bounds InputLocatorIndex in
        /// the next member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] 
        public virtual extern int GetInputLocatorCount([In()] int SubFieldIndex);

        /// <summary>
        /// Takes a sub-field index and an input-locator index and returns a string.
        /// InputLocatorSubFieldName is ref, so its value goes in and the object's value comes back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(19)] [return: MarshalAs(UnmanagedType.BStr)] 
        public virtual extern string GetInputLocator( [In()] int SubFieldIndex, [In()] int InputLocatorIndex, [MarshalAs(UnmanagedType.BStr)] ref string InputLocatorSubFieldName);

        /// <summary>
        /// Parameterless query returning bool at DispId 21.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(21)] 
        public virtual extern bool SupportCharacterInfo();

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(22)] [return: MarshalAs(UnmanagedType.BStr)] 
        public virtual extern string GetSubTypeName();

        /// <summary>
        /// TableModelName has a getter and a setter, both at DispId 23, with the setter's value
        /// marshaled as an in BSTR.
        /// </summary>
        [DispId(23)] 
        public virtual extern string TableModelName { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(23)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(23)] [param: In()] [param: MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Takes a sub-field index like SupportTraining, at DispId 24.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(24)] 
        public virtual extern bool SupportRules(int SubFieldIndex);

        /// <summary>
        /// IsDeprecated is a read-only bool at DispId 25.
        /// </summary>
        [DispId(25)] 
        public virtual extern bool IsDeprecated { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(25)] get; }
    }

    public partial class CscFieldFormatterClass
    {
        /// <summary>
        /// Returns a bool. Both out parameters come back as BSTRs that the marshaler copies and
        /// frees, and whatever the caller held in them beforehand is not sent.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] 
        public virtual extern bool FormatFieldText([In, MarshalAs(UnmanagedType.BStr)] string FieldText, [Out, MarshalAs(UnmanagedType.BStr)] out string FormattedText, [Out, MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// FormatField, FormatFolderField, FormatValItem and FormatTableCell sit at DispIds 5 to 8.
        /// Each takes one interface pointer in and returns a bool.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] 
        public virtual extern bool FormatField([In, MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] 
        public virtual extern bool FormatFolderField([In, MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] 
        public virtual extern bool FormatValItem([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] 
        public virtual extern bool FormatTableCell([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);

        /// <summary>
        /// The dummy members at DispIds 9 to 20 are hidden and take and return nothing.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] 
        public virtual extern void dummy9();

        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(10)] 
        public virtual extern void dummy10();

        [DispId(11), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] 
        public virtual extern void dummy11();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(12), TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        public virtual extern void dummy12();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(13)] 
        public virtual extern void dummy13();

        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(14)] 
        public virtual extern void dummy14();

        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(15)] 
        public virtual extern void dummy15();

        /// <summary>
        /// The hex DispIds 0x10 to 0x13 are 16 to 19, so the numbering runs unbroken from dummy9 at
        /// 9 to dummy20 at 20.
        /// </summary>
        [DispId(0x10), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] 
        public virtual extern void dummy16();

        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(0x11)] 
        public virtual extern void dummy17();

        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] 
        public virtual extern void dummy18();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x13)] 
        public virtual extern void dummy19();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(20), TypeLibFunc(TypeLibFuncFlags.FHidden)] 
        public virtual extern void dummy20();
    }

    public partial class CscFileDocSetClass
    {
        /// <summary>
        /// Caches are looked up by tag name, and the result is wrapped as ICscCache.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] 
        public virtual extern ICscCache GetCache([MarshalAs(UnmanagedType.BStr)] string TagName);

        /// <summary>
        /// Stores pCache under TagName. Both go in as a BSTR and an interface pointer.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void SetCache([MarshalAs(UnmanagedType.BStr)] string TagName, [MarshalAs(UnmanagedType.Interface)] ICscCache pCache);

        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void SetDefaultCache([MarshalAs(UnmanagedType.BStr)] string TagName);

        /// <summary>
        /// The default "Asci" is compiled into each call that omits the argument, so changing it
        /// here affects only recompiled callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)] 
        public virtual extern void LoadDocumentTree([MarshalAs(UnmanagedType.BStr)] string RepTag="Asci");

        /// <summary>
        /// The project comes first and the tag second. The tag defaults the same way as in
        /// LoadDocumentTree.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void LoadTrainingSet([MarshalAs(UnmanagedType.Interface)] CscProject pProject, [MarshalAs(UnmanagedType.BStr)] string RepTag="Asci");

        /// <summary>
        /// SetPathInfo is DispId 100, and the hex DispIds that follow, 0x65 to 0x67, are 101 to
        /// 103.
        /// </summary>
        [DispId(100), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void SetPathInfo([MarshalAs(UnmanagedType.BStr)] string path, [MarshalAs(UnmanagedType.BStr)] string extension);

        /// <summary>
        /// Parameterless; the result is wrapped as CscProject.
        /// </summary>
        [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] 
        public virtual extern CscProject CreateProjectFromDirectory();

        /// <summary>
        /// Load and Save each take a file name as an in BSTR and return nothing, so any failure
        /// arrives as an exception.
        /// </summary>
        [DispId(0x66), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        [DispId(0x67), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void Save([In, MarshalAs(UnmanagedType.BStr)] string FileName);
    }

    public partial class CscFolderDefClass
    {
        /// <summary>
        /// The new child folder comes back as the concrete CscFolderDef wrapper.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] 
        public virtual extern CscFolderDef CreateChildFolder([MarshalAs(UnmanagedType.BStr), In] string FolderName);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)] 
        public virtual extern void DeleteChildFolder();

        /// <summary>
        /// Extract and Validate both take the XFolder as an interface pointer. Validate returns its
        /// outcome as a bool.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void Extract([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern bool Validate([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);

        /// <summary>
        /// FieldIndex is a by-value int. The form at DispId 0x18 (24) takes a description string as
        /// well.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)] 
        public virtual extern void ForceFieldToBeValid([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder, int FieldIndex);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)] 
        public virtual extern void InitializeFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);

        /// <summary>
        /// 0x10 and 0x11 are DispIds 16 and 17, the create and delete of the folder validation
        /// panel.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)] 
        public virtual extern void CreateFolderValidationPanel();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)] 
        public virtual extern void DeleteFolderValidationPanel();

        /// <summary>
        /// 0x12 is 18. FieldConfirmed takes the folder and a field index, both in only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x12)] 
        public virtual extern void FieldConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FieldIndex);

        /// <summary>
        /// 0x13 is DispId 19, the member right after FieldConfirmed.
        /// </summary>
        [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void InitializeFolderFieldsPreserve([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);

        /// <summary>
        /// 0x16 is 22. ValidateAll returns a bool, while ValidateRules at 0x1a (26) returns an int.
        /// </summary>
        [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern bool ValidateAll([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)] 
        public virtual extern void InitScriptValidationObjects();

        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void ForceFieldToBeValidWithDescription([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder, [In] int FieldIndex, [In, MarshalAs(UnmanagedType.BStr)] string ForceValidDescription);

        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern int ValidateRules([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);

        /// <summary>
        /// 0x1b and 0x1c are 27 and 28. Both counts return 32-bit ints and take no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1b)] 
        public virtual extern int GetInvisibleFieldCount();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1c)] 
        public virtual extern int GetReadonlyFieldCount();

        /// <summary>
        /// FieldVerified at 30 and Verify at 0x1f (31) take the folder, with FieldVerified also
        /// taking a field index.
        /// </summary>
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void FieldVerified([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FieldIndex);

        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern bool Verify([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);

        /// <summary>
        /// 0x20 is 32 and 0x22 is 34; both panel members take no arguments.
        /// </summary>
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void ActivateVerificationPanel();

        [DispId(0x22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void CreateFolderVerificationPanel();
    }

    public partial class CscFolderFieldDefsClass
    {
        /// <summary>
        /// Adds a field definition passed as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)] 
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscFolderFieldDef pField);

        /// <summary>
        /// get_ItemByIndex at DispId 3 and get_ItemByName at 4 are the two accessor-form lookups.
        /// Each returns the concrete CscFolderFieldDef.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName] [return: MarshalAs(UnmanagedType.Interface)] 
        public virtual extern CscFolderFieldDef get_ItemByIndex([In] int Index);

        [return: MarshalAs(UnmanagedType.Interface)] [DispId(4), SpecialName, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern CscFolderFieldDef get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Removal by name and by index sit at DispIds 5 and 6. A missing name or an out-of-range
        /// index is judged by the object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)] 
        public virtual extern void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void RemoveByIndex([In] int Index);

        /// <summary>
        /// OldIndex and NewIndex are both ints, so a swap compiles and moves the wrong entry.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)] 
        public virtual extern void Move([In] int OldIndex, [In] int NewIndex);

        /// <summary>
        /// Takes the old name and then the new one, both as in BSTRs.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern void Rename([MarshalAs(UnmanagedType.BStr), In] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);

        /// <summary>
        /// ItemExists at 9 and ItemExistsRec at 10 both return a bool for a name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)] 
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] 
        public virtual extern bool ItemExistsRec([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial class CscTrainableExtractionMethodClass
    {
        /// <summary>
        /// DispIds 1 to 25 here repeat those of CscExtractionMethodClass member for member.
        /// Late-bound callers reach the same numbers on either class.
        /// </summary>
        [DispId(1)] 
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(2)] 
        public virtual extern string DisplayName { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(3)] 
        public virtual extern string Description { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(4)] 
        public virtual extern CscExtractionFieldType RequiredFieldType { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] get; }

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] 
        public virtual extern bool SupportTraining(int SubFieldIndex);

        [DispId(9)] 
        public virtual extern bool CanLocate { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(9)] get; }

        [DispId(10)] 
        public virtual extern bool CanExtract { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)] get; }

        /// <summary>
        /// Here the out parameter also carries an explicit [Out]; an out parameter marshals the
        /// same way without it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)] 
        public virtual extern bool ValidateDefinition([Out] [MarshalAs(UnmanagedType.BStr)] out string pErrorMessage);

        [DispId(12)] 
        public virtual extern string ConfigDll { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(12)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(13)] 
        public virtual extern string ConfigClass { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(13)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// This indexer returns IntPtr, the same runtime type as the nint used on
        /// CscExtractionMethodClass, so both indexers have the same signature.
        /// </summary>
        [IndexerName("DisplayIcon")] [DispId(15)] [ComAliasName("Galtarix.Cascade.Project.wireHICON")] 
        public virtual extern IntPtr this[[In] bool Valid] { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(15)] [return: ComAliasName("Galtarix.Cascade.Project.wireHICON")] get; }

        [DispId(16)] 
        public virtual extern bool CanEvaluate { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(16)] get; }

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] 
        public virtual extern int GetInputLocatorCount([In] int SubFieldIndex);

        /// <summary>
        /// As on the extraction class, InputLocatorSubFieldName is ref, so it flows both ways.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] [DispId(19)] 
        public virtual extern string GetInputLocator([In] int SubFieldIndex, [In] int InputLocatorIndex, [MarshalAs(UnmanagedType.BStr)] ref string InputLocatorSubFieldName);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(21)] 
        public virtual extern bool SupportCharacterInfo();

        [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] [DispId(22)] 
        public virtual extern string GetSubTypeName();

        [DispId(23)] 
        public virtual extern string TableModelName { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(23)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(23)] [param: In] [param: MarshalAs(UnmanagedType.BStr)] set; }

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(24)] 
        public virtual extern bool SupportRules(int SubFieldIndex);

        [DispId(25)] 
        public virtual extern bool IsDeprecated { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(25)] get; }

        /// <summary>
        /// The training members start at DispId 41. This one is hidden and takes an identifier
        /// string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(41)] 
        public virtual extern void ClearTrainingData([MarshalAs(UnmanagedType.BStr)] string vcGuid);

        /// <summary>
        /// StartTraining at 42, TrainDocument at 43 and StopTraining at 44 are consecutive.
        /// ResetAll is a by-value bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(42)] 
        public virtual extern void StartTraining(bool ResetAll);

        /// <summary>
        /// Takes the document, the training field and a training mode, and returns the result
        /// wrapped as CscLocatorTrainingInfo.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(43)] [return: MarshalAs(UnmanagedType.Interface)] 
        public virtual extern CscLocatorTrainingInfo TrainDocument([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pTrainingData, CscSpecificTrainingMode trainingMode);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(44)] 
        public virtual extern void StopTraining();

        /// <summary>
        /// Returns a bool and sends the error text back through an out BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(45)] 
        public virtual extern bool ValidateTrainingDocument([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pTrainingData, [Out] [MarshalAs(UnmanagedType.BStr)] out string ValidationError);

        /// <summary>
        /// FieldIndex and AssignedSubFieldIndex are both ints, so their order is unchecked by the
        /// compiler.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(46)] 
        public virtual extern void DetectKeywords([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int FieldIndex, int AssignedSubFieldIndex);

        /// <summary>
        /// The enum argument passes as its underlying integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(47)] 
        public virtual extern bool SupportKnowledgeBases([In] CscKnowledgeBaseAlgo KBAlgo);

        /// <summary>
        /// SetKnowledgeBasePath at 48 is hidden, and GetKnowledgeBasePath at 49 returns a managed
        /// copy of the BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(48)] 
        public virtual extern void SetKnowledgeBasePath([In] [MarshalAs(UnmanagedType.BStr)] string path);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(49)] [return: MarshalAs(UnmanagedType.BStr)] 
        public virtual extern string GetKnowledgeBasePath();

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(50)] 
        public virtual extern bool SupportOnlineLearning();

        /// <summary>
        /// UseKnowledgeBase at 51 and RemoveKnowledgeBase at 52 both take a name as an in BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(51)] 
        public virtual extern void UseKnowledgeBase([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(52)] 
        public virtual extern void RemoveKnowledgeBase([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// UsedKnowledgeBaseCount at 53 gives the count that the indexed accessors at 54 and 55
        /// take their Index from.
        /// </summary>
        [DispId(53)] 
        public virtual extern int UsedKnowledgeBaseCount { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(53)] get; }

        /// <summary>
        /// get_UsedKnowledgeBaseName and get_UsedKnowledgeBasePath are indexed-property getters in
        /// accessor form, each returning a string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [return: MarshalAs(UnmanagedType.BStr)] [DispId(54)] 
        public virtual extern string get_UsedKnowledgeBaseName([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [return: MarshalAs(UnmanagedType.BStr)] [DispId(55)] 
        public virtual extern string get_UsedKnowledgeBasePath([In] int Index);

        /// <summary>
        /// LicenseSNCount at 56 is read-only. get_LicenseSerialNumber and get_LicenseKB at 57 and
        /// 58 are indexed by the same kind of Index.
        /// </summary>
        [DispId(56)] 
        public virtual extern int LicenseSNCount { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(56)] get; }

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [return: MarshalAs(UnmanagedType.BStr)] [DispId(57)] 
        public virtual extern string get_LicenseSerialNumber(int Index);

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName] [return: MarshalAs(UnmanagedType.BStr)] [DispId(58)] 
        public virtual extern string get_LicenseKB(int Index);

        /// <summary>
        /// RemoveLicenseSerialNumber at 59 removes by index and takes no name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(59)] 
        public virtual extern void RemoveLicenseSerialNumber(int Index);

        /// <summary>
        /// The KB name, the serial number and a 32-bit CheckSum go in, in that order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(60)] 
        public virtual extern void AddLicenseSerialNumber([MarshalAs(UnmanagedType.BStr)] string KBName, [MarshalAs(UnmanagedType.BStr)] string SerialNumber, int CheckSum);

        /// <summary>
        /// DefaultKBFileExtension and KBTypeDisplayName are read-only strings at 61 and 62.
        /// </summary>
        [DispId(61)] 
        public virtual extern string DefaultKBFileExtension { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(61)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(62)] 
        public virtual extern string KBTypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(62)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// The old name comes first, then the new one; both are strings.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(63)] 
        public virtual extern void RenameField([MarshalAs(UnmanagedType.BStr)] string oldFieldName, [MarshalAs(UnmanagedType.BStr)] string newFieldName);

        /// <summary>
        /// SupportGenericTraining at 64 and SupportSpecificTraining at 65 both take a sub-field
        /// index and return a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(64)] 
        public virtual extern bool SupportGenericTraining(int SubFieldIndex);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(65)] 
        public virtual extern bool SupportSpecificTraining(int SubFieldIndex);
    }

    public partial interface ICscClass
    {
        /// <summary>
        /// With no MarshalAs, a string[] return defaults in COM interop to a SAFEARRAY of BSTR. The
        /// marshaler turns it into a new managed array.
        /// </summary>
        [DispId(105)]
        string[] get_TrainableLocatorNameInfos([In, MarshalAs(UnmanagedType.BStr)] string LocatorName, [In, MarshalAs(UnmanagedType.BStr)] string SubFieldName, [In] bool HasTableOutput);
    }

    public partial class CscClassClass
    {
        /// <summary>
        /// The class form has the same signature and DispId 105 as the interface member.
        /// </summary>
        [DispId(105), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern string[] get_TrainableLocatorNameInfos([In, MarshalAs(UnmanagedType.BStr)] string LocatorName, [In, MarshalAs(UnmanagedType.BStr)] string SubFieldName, [In] bool HasTableOutput);
    }

    public partial interface ICscView
    {
        /// <summary>
        /// ClassifierFilename is read-only. Its getter returns a managed copy of the BSTR.
        /// </summary>
        [DispId(2)]
        string ClassifierFilename { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    // The amount formatter, the standard and single-field script validations and the document review rules are also
    // of the general type that the project's collections hold and its pages use them as (ICscFieldFormatter,
    // ICscValidationMethod, ICscDocStructureRule), as the other formatters, validation methods and folder rules are.
    public partial class CscAmountFormatterClass : ICscFieldFormatter
    {
        /// <summary>
        /// Public members whose names and signatures match an interface member implement it
        /// implicitly. virtual lets a subclass override the member while it still serves the
        /// interface.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool FormatField([In, MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool FormatFolderField([In, MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);

        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool FormatValItem([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);

        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool FormatTableCell([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);

        /// <summary>
        /// The dummy members here take and return nothing at DispIds 9 to 20, all written in
        /// decimal.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy9();

        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy10();

        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy11();

        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy12();

        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy13();

        [DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy14();

        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy15();

        [DispId(16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy16();

        [DispId(17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy17();

        [DispId(18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy18();

        [DispId(19), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy19();

        [DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern void dummy20();

        /// <summary>
        /// The DispId sits on the property rather than the accessor. TypeDisplayName is read-only.
        /// </summary>
        [DispId(22)]
        public virtual extern string TypeDisplayName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscStandardValidationClass : ICscValidationMethod
    {
        /// <summary>
        /// FieldCount can be read and written at DispId 1000. The setter's value is a by-value int.
        /// </summary>
        [DispId(1000)]
        public virtual extern int FieldCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        /// <summary>
        /// FieldName takes an index and returns a managed copy of the BSTR at DispId 1001.
        /// </summary>
        [DispId(1001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FieldName([In] int Index);

        /// <summary>
        /// IsSingleFieldMethod is a read-only bool at DispId 1002.
        /// </summary>
        [DispId(1002)]
        public virtual extern bool IsSingleFieldMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }

        /// <summary>
        /// Name is read-write at DispId 1003, and its setter marshals the value as an in BSTR.
        /// </summary>
        [DispId(1003)]
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscSingleFieldScriptValidationClass : ICscValidationMethod
    {
        /// <summary>
        /// FieldCount, FieldName and IsSingleFieldMethod use the same DispIds 1000 to 1002 as the
        /// standard validation.
        /// </summary>
        [DispId(1000)]
        public virtual extern int FieldCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In] set; }

        [DispId(1001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string FieldName([In] int Index);

        [DispId(1002)]
        public virtual extern bool IsSingleFieldMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
    }

    public partial class CscStandardDocRuleClass : ICscDocStructureRule
    {
        /// <summary>
        /// DescriptionLocalizations is read-only and returns the interface wrapped as
        /// CscLocalizations.
        /// </summary>
        [DispId(1)]
        public virtual extern CscLocalizations DescriptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// StructureMethod is read-write at DispId 4, and its value goes in as a BSTR.
        /// </summary>
        [DispId(4)]
        public virtual extern string StructureMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class CscScriptDocRuleClass : ICscDocStructureRule
    {
        /// <summary>
        /// The script document rule uses the same DispIds 1 and 4 as the standard document rule.
        /// </summary>
        [DispId(1)]
        public virtual extern CscLocalizations DescriptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(4)]
        public virtual extern string StructureMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    // The class and script folder rules are folder structure rules too (FolderStructureRules holds them as ones), as
    // the standard folder rule is.
    public partial class CscClassFolderRuleClass : ICscFolderStructureRule
    {
        /// <summary>
        /// The folder rules use DispIds 1001 and 1002. Here StructureMethod has only a getter.
        /// </summary>
        [DispId(1001)]
        public virtual extern CscLocalizations DescriptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1002)]
        public virtual extern string StructureMethod { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class CscScriptFolderRuleClass : ICscFolderStructureRule
    {
        /// <summary>
        /// DescriptionLocalizations is read-only at DispId 1001, as on the class folder rule.
        /// </summary>
        [DispId(1001)]
        public virtual extern CscLocalizations DescriptionLocalizations { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
