/*
 * Managed wrappers for COM classes that hold localized text, locator definitions and their lists,
 * locator regions, training data, main menus, masked areas and model columns, plus the bit values
 * that region calls carry as plain ints. Each class is a ComImport type whose Guid is its COM
 * class ID, so `new` on it asks COM to create the object, and each extern InternalCall method is
 * forwarded by the runtime through the matching interface to the COM server; no logic runs in
 * managed code. Strings cross as BSTRs, `object` parameters as VARIANTs, and object arguments and
 * results as interface pointers. That lets an object returned by one call go straight into
 * another, such as a CscLocatorDef into Add, Insert or Copy, or CscLocalizations into
 * SetCaptionLocalizations. DispId values are the member numbers that late-bound IDispatch callers
 * use to reach the same methods.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// CscLocalizations
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("F6497582-D446-47B1-81B7-07297A82484F")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class CscLocalizationsClass : ICscLocalizations, CscLocalizations {
        
        /// <summary>
        /// Returns the text stored for LangID, converted from a BSTR to a managed string.
        /// bUseFallBack goes to the server unchanged, and the server decides what comes back when
        /// LangID has no entry. The result carries no flag saying whether a fallback was used, so
        /// call get_IsDefined first when that matters. A failing HRESULT from the server reaches
        /// the caller as an exception, not as a return value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern string GetLocalization([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LangID, [System.Runtime.InteropServices.InAttribute()] bool bUseFallBack);
        
        /// <summary>
        /// The text comes first and LangID second, the reverse of GetLocalization, which takes
        /// LangID first. Both are strings, so swapped arguments still compile and silently store
        /// the language ID as text; check the order at each call site. What happens when LangID
        /// already has an entry is decided by the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddLocalization([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Localization, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LangID);
        
        /// <summary>
        /// Forwards to the server to drop the held localizations; nothing in managed code tracks
        /// entries, so any cached strings read earlier keep their old values.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Getter of a property that takes an argument, hence SpecialName and the get_ prefix. From
        /// C# it is called as an ordinary method with LangID, and the bool it returns comes from
        /// the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool get_IsDefined([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LangID);
        
        /// <summary>
        /// FHidden keeps it out of type-library browsers, but it is still callable. It returns an
        /// interface reference of type CscLocalizations, the interface this class implements, so
        /// the result can be passed anywhere a CscLocalizations is expected, for example to
        /// SetCaptionLocalizations.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscLocalizations GetClone();
    }

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("96A74AAF-95BA-4DD2-A543-409C16569073")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("Galtarix.Cascade.Project._ICscLocatorDefEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class CscLocatorDefClass : ICscLocatorDef, CscLocatorDef, _ICscLocatorDefEvents_Event {
        
        /// <summary>
        /// The method object crosses as an interface pointer and force crosses as a VARIANT. Force
        /// is marked optional, and its effect is decided by the server. RemoveLocatorMethod and
        /// ImportLocatorMethod take the same optional VARIANT force, so the three calls share one
        /// way of passing it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AssignLocatorMethod([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscExtractionMethod pLocatorMethod, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object force);
        
        /// <summary>
        /// Takes only the optional VARIANT force. There is no method argument because the
        /// definition holds a single assigned method, the one set by AssignLocatorMethod.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveLocatorMethod([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object force);
        
        /// <summary>
        /// Takes a position, not a name. To delete by name, check get_SubFieldNameExists, then pass
        /// the result of get_SubFieldNameIndex here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteSubField([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Getter of an argument-taking property returning a bool. It is the safe first step before
        /// get_SubFieldNameIndex, whose result for an unknown name is left to the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool get_SubFieldNameExists([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName);
        
        /// <summary>
        /// Removes all sub fields in one server call, instead of repeated DeleteSubField calls by
        /// index.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClearSubFields();
        
        /// <summary>
        /// FileName comes before ExportPath. ImportLocatorMethod uses the same order (FileName,
        /// then ImportPath), so one pair of values can serve both directions.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ExportLocatorMethod([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ExportPath);
        
        /// <summary>
        /// Same FileName-then-path order as ExportLocatorMethod, plus the optional VARIANT force
        /// that AssignLocatorMethod and RemoveLocatorMethod also take.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ImportLocatorMethod([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ImportPath, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OptionalAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object force);
        
        /// <summary>
        /// Flagged hidden in the type library. It hands the server a CscXDocField as an interface
        /// pointer and returns nothing.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void InitXDocField([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocField pVal);
        
        /// <summary>
        /// Returns a CscLocatorDef interface pointer; whether it is this object or another one is
        /// decided by the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorDef GetDefinition();
        
        /// <summary>
        /// Getter of an argument-taking property that maps a sub field name to the int position
        /// that DeleteSubField expects.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int get_SubFieldNameIndex([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string SubFieldName);
        
        /// <summary>
        /// Returns a bool and also sets pErrorMessage, which the marshaller builds from an out BSTR
        /// into a managed string. Which return value means failure, and what the message holds on
        /// success, is defined by the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool ValidateSubFields([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pErrorMessage);
        
        /// <summary>
        /// Hidden, with DispId 997 next to Copy (998) and Equals (999). It returns a new
        /// CscLocatorDef reference and takes a CscProject argument whose use is up to the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(997)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorDef Clone([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscProject pProject);
        
        /// <summary>
        /// Hidden; it takes another definition as an interface pointer and returns nothing, so any
        /// result shows only in the objects' state afterwards.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(998)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Copy([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscLocatorDef pOther);
        
        /// <summary>
        /// This is an overload, not an override of Object.Equals. A call whose argument has static
        /// type CscLocatorDef binds here and asks the server. A call with an argument typed as
        /// object binds to Object.Equals, which compares references, so the two can disagree for
        /// the same pair of objects.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(999)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool Equals([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscLocatorDef pOther);
    }

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("E59DFD34-0808-47CC-9D59-2799D2FED0F9")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class CscLocatorDefsClass : ICscLocatorDefs, CscLocatorDefs {
        
        /// <summary>
        /// Getter of an argument-taking property: an int position gives a CscLocatorDef interface
        /// pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorDef get_ItemByIndex([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Name-keyed counterpart of get_ItemByIndex. Use ItemExists first when the name may be
        /// absent, because the server decides what an unknown name does.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorDef get_ItemByName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Index travels as a VARIANT, so its runtime type, such as int or string, reaches the
        /// server unchanged. RemoveByIndex and RemoveByName take fixed types instead and let the
        /// compiler catch a wrong argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Index);
        
        /// <summary>
        /// Typed int form of Remove.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByIndex([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Typed string form of Remove.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Old name first, new name second; both are strings, so swapped arguments compile.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Rename([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string OldName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewName);
        
        /// <summary>
        /// Lets callers test a name before get_ItemByName, get_ItemIndex or RemoveByName.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool ItemExists([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Maps a position to a name, the opposite direction from get_ItemIndex.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern string get_ItemName([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Maps a name to the int position that get_ItemByIndex, RemoveByIndex, Move and
        /// GetSimpleFieldInfosForLocator take.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int get_ItemIndex([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Takes only the definition, with no position; Insert is the hidden variant that also
        /// takes a position.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscLocatorDef pNewLocator);
        
        /// <summary>
        /// Source position first, target second; both are ints, so swapped arguments compile.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Move([System.Runtime.InteropServices.InAttribute()] int OldIndex, [System.Runtime.InteropServices.InAttribute()] int NewIndex);
        
        /// <summary>
        /// Hidden from type-library browsers but callable. The position comes before the
        /// definition, which is the reverse of the single-argument Add.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Insert([System.Runtime.InteropServices.InAttribute()] int Index, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscLocatorDef pNewLocator);
        
        /// <summary>
        /// Takes a list position, which get_ItemIndex can supply from a name. It returns a
        /// CscLocatorFieldInfos collection whose entries get_ItemByLocatorFieldName looks up by
        /// name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorFieldInfos GetSimpleFieldInfosForLocator([System.Runtime.InteropServices.InAttribute()] int locatorIndex);
    }
    
    /// <summary>
    /// CscLocatorFieldInfos
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("C0F71AB3-3F15-4B17-AD48-6024A2E9941A")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class CscLocatorFieldInfosClass : ICscLocatorFieldInfos, CscLocatorFieldInfos {
        
        /// <summary>
        /// Getter of an argument-taking property; a name string gives one CscLocatorFieldInfo
        /// interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorFieldInfo get_ItemByLocatorFieldName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LocatorFieldName);
    }

    /// <summary>
    /// CscLocatorRegionBackgroundType
    /// </summary>
    public enum CscLocatorRegionBackgroundType {
        
        /// <summary>
        /// Zero value, so default(CscLocatorRegionBackgroundType) and an unset field of this type
        /// both read as Allow.
        /// </summary>
        CscLocRegionBackgroundAllow = 0,
        
        /// <summary>
        /// Passed to SetBackgroundAccessibility and returned by GetBackgroundAccessibility; the
        /// enum crosses as its int value.
        /// </summary>
        CscLocRegionBackgroundDeny = 1,
        // Further names that callers use.
        CSC_LOC_REGION_BACKGROUND_TYPE_INCLUDE = CscLocRegionBackgroundAllow,
        /// <summary>
        /// These aliases share the values above, so Allow == INCLUDE and Deny == EXCLUDE. ToString
        /// on such a value may print either name, so don't match on the printed text.
        /// </summary>
        CSC_LOC_REGION_BACKGROUND_TYPE_EXCLUDE = CscLocRegionBackgroundDeny
    }
    
    /// <summary>
    /// CscLocatorRegionPage
    /// </summary>
    public enum CscLocatorRegionPage {
        
        /// <summary>
        /// Zero means no page bit is set. Test for it with ==, because (x &amp;
        /// CscLocRegionPageNone) is always 0.
        /// </summary>
        CscLocRegionPageNone = 0,
        
        /// <summary>
        /// The page values 1, 2 and 4 are single bits, meant to be combined with | and passed to
        /// AddRegion as int Pages.
        /// </summary>
        CscLocRegionPageFirst = 1,
        
        /// <summary>
        /// Bit 2; for example, (int)(CscLocRegionPageFirst | CscLocRegionPageMiddle) == 3.
        /// </summary>
        CscLocRegionPageMiddle = 2,
        
        /// <summary>
        /// Bit 4, so it combines with First without overlap.
        /// </summary>
        CscLocRegionPageLast = 4,
        
        /// <summary>
        /// Equals First | Last, since 1 | 4 == 5; (CscLocRegionPageFirst | CscLocRegionPageLast) ==
        /// CscLocRegionPageFirstLast is true.
        /// </summary>
        CscLocRegionPageFirstLast = 5,
        
        /// <summary>
        /// 255 sets all eight low bits, a superset of First | Middle | Last == 7. Any page bit
        /// tested against it with &amp; is non-zero.
        /// </summary>
        CscLocRegionPageAll = 255,
        // Further names that callers use.
        CSC_LOC_REGION_PAGE_FIRST = CscLocRegionPageFirst,
        /// <summary>
        /// Alias of CscLocRegionPageFirst with the same value 1.
        /// </summary>
        CSC_LOC_REGION_PAGE_MIDDLE = CscLocRegionPageMiddle,
        /// <summary>
        /// Alias of CscLocRegionPageLast with the same value 4.
        /// </summary>
        CSC_LOC_REGION_PAGE_LAST = CscLocRegionPageLast,
        /// <summary>
        /// Alias of the combined value 5.
        /// </summary>
        CSC_LOC_REGION_PAGE_FIRST_LAST = CscLocRegionPageFirstLast
    }

    /// <summary>
    /// CscLocatorRegionUnitPercent
    /// </summary>
    public enum CscLocatorRegionUnitPercent {

        /// <summary>
        /// Zero, so no coordinate is flagged; as with pages, test it with ==.
        /// </summary>
        CscLocRegionUnitPercentNone = 0,

        /// <summary>
        /// The unit values 1, 2, 4 and 8 are separate bits, one per coordinate passed to AddRegion,
        /// and they are combined into int Units. The enum has no FlagsAttribute, so ToString on a
        /// combination such as 3 prints "3", not the member names.
        /// </summary>
        CscLocRegionUnitPercentLeft = 1,

        /// <summary>
        /// Bit 2; for example, (int)(CscLocRegionUnitPercentLeft | CscLocRegionUnitPercentTop) ==
        /// 3.
        /// </summary>
        CscLocRegionUnitPercentTop = 2,

        /// <summary>
        /// Bit 4; for example, Width | Height == 12.
        /// </summary>
        CscLocRegionUnitPercentWidth = 4,

        /// <summary>
        /// Bit 8; with the other three bits it makes 15.
        /// </summary>
        CscLocRegionUnitPercentHeight = 8,

        /// <summary>
        /// 255 covers all eight low bits, so it includes 15, the four coordinate bits together.
        /// </summary>
        CscLocRegionUnitPercentAll = 255,
        // Further names that callers use.
        CSC_LOC_REGION_UNIT_PERCENTX = CscLocRegionUnitPercentLeft,
        /// <summary>
        /// The X, Y, W and H aliases have the same values as Left, Top, Width and Height.
        /// </summary>
        CSC_LOC_REGION_UNIT_PERCENTY = CscLocRegionUnitPercentTop,
        /// <summary>
        /// Same value, 4, as CscLocRegionUnitPercentWidth.
        /// </summary>
        CSC_LOC_REGION_UNIT_PERCENTW = CscLocRegionUnitPercentWidth,
        /// <summary>
        /// Same value, 8, as CscLocRegionUnitPercentHeight.
        /// </summary>
        CSC_LOC_REGION_UNIT_PERCENTH = CscLocRegionUnitPercentHeight
    }

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("1FC2C7BA-AF99-44EE-9BE0-0A164308B02C")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class CscLocatorRegionsClass : ICscLocatorRegions, CscLocatorRegions {
        
        /// <summary>
        /// Drops the regions held by this server object; GetRegionCount then reports what the
        /// server holds.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Takes the enum directly, which crosses as its int value, 0 or 1, or an alias with the
        /// same value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetBackgroundAccessibility([System.Runtime.InteropServices.InAttribute()] CscLocatorRegionBackgroundType Type);
        
        /// <summary>
        /// Reads back the value set through SetBackgroundAccessibility.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorRegionBackgroundType GetBackgroundAccessibility();
        
        /// <summary>
        /// Units and Pages are plain ints; build them from the enums, for example
        /// (int)(CscLocRegionUnitPercentWidth | CscLocRegionUnitPercentHeight) == 12 and
        /// (int)CscLocRegionPageFirstLast == 5. The name and the four doubles come first, in the
        /// same order that GetRegion2 returns them. The int result comes from the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int AddRegion([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.InAttribute()] double Left, [System.Runtime.InteropServices.InAttribute()] double Top, [System.Runtime.InteropServices.InAttribute()] double Width, [System.Runtime.InteropServices.InAttribute()] double Height, [System.Runtime.InteropServices.InAttribute()] int Units, [System.Runtime.InteropServices.InAttribute()] int Pages);
        
        /// <summary>
        /// Number of regions the server holds; it bounds the positions passed to GetRegion,
        /// GetRegion2 and RemoveRegion.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetRegionCount();
        
        /// <summary>
        /// Returns the region at a position as a CscLocatorRegion interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorRegion GetRegion([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Returns the same seven values that AddRegion takes, in the same order, as out
        /// parameters, with the name built from a BSTR. Units and Pages come back as ints; test
        /// them against the enum bits with &amp;, for example (pUnits &amp; 4) != 0 for Width.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void GetRegion2([System.Runtime.InteropServices.InAttribute()] int Index, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pName, out double pLeft, out double pTop, out double pWidth, out double pHeight, out int pUnits, out int pPages);
        
        /// <summary>
        /// Takes the same int position as GetRegion.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveRegion([System.Runtime.InteropServices.InAttribute()] int Index);
    }
    
    /// <summary>
    /// CscLocatorTrainingInfo
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("7C8A3F1E-23FA-48BF-8538-330A4BCC4206")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Reflection.DefaultMemberAttribute("LocatorName")]
    public partial class CscLocatorTrainingInfoClass : ICscLocatorTrainingInfo, CscLocatorTrainingInfo {
        
        /// <summary>
        /// Returns the training data as a BSTR string. LoadFromString names its parameter xml, and
        /// SaveToString output is the natural input for it when round-tripping.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern string SaveToString();
        
        /// <summary>
        /// Takes the string form that SaveToString produces; how malformed input is handled is up
        /// to the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void LoadFromString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string xml);
        
        /// <summary>
        /// Forwards to the server to reset the held training data.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
    }

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("4E9E9E04-9884-44F8-ACF9-2B1D40891333")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class CscMainMenuClass : ICscMainMenu, CscMainMenu {
        
        /// <summary>
        /// Takes a CscLocalizations interface pointer, such as a new CscLocalizationsClass filled
        /// with AddLocalization, or the result of GetClone.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetCaptionLocalizations([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscLocalizations pVal);
    }
    
    /// <summary>
    /// CscMainMenus
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("5F4B58B1-7CB9-4D37-BE44-024D78B2AE29")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class CscMainMenusClass : ICscMainMenus, CscMainMenus {
        
        /// <summary>
        /// Forwards to the server to empty the menu list.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Takes a CscMainMenu as an interface pointer, with no position argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscMainMenu pMainMenu);
        
        /// <summary>
        /// Removes by int position; this class has no name-keyed remove.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] int Index);
    }

    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("91EF6B21-48B3-4700-97FA-2842D141F2E2")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class CscMaskedAreasClass : ICscMaskedAreas, CscMaskedAreas {
        
        /// <summary>
        /// Takes a CscMaskedArea interface pointer, named pNewZone here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscMaskedArea pNewZone);
        
        /// <summary>
        /// Removes by int position only.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] int Index);
    }
    
    /// <summary>
    /// CscModelColumns
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("AC03294D-3F22-451B-9B6A-8247C67C0132")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public partial class CscModelColumnsClass : ICscModelColumns, CscModelColumns {
        
        /// <summary>
        /// Removes by int position; this class has no name- or VARIANT-keyed remove.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByIndex([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Takes a CscModelColumn interface pointer, with no position argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscModelColumn pNewModelColumn);
        
        /// <summary>
        /// From first, To second; both are ints, so swapped arguments compile.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Move([System.Runtime.InteropServices.InAttribute()] int From, [System.Runtime.InteropServices.InAttribute()] int To);
        
        /// <summary>
        /// Checks an int ID, a separate key from the list position used by RemoveByIndex and Move.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool ItemIDExists([System.Runtime.InteropServices.InAttribute()] int ID);

        /// <summary>
        /// Takes the old value first and the new value second, both ints; its effect on the columns
        /// is decided by the server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SwapGCID([System.Runtime.InteropServices.InAttribute()] int OldGCID, [System.Runtime.InteropServices.InAttribute()] int NewGCID);

        /// <summary>
        /// GUID is a string marshaled as a BSTR, not a System.Guid, so callers must format the
        /// value, for example with Guid.ToString(). Which text formats match is decided by the
        /// server.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern CscModelColumn get_ItemByGuid([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string GUID);
    }
}
