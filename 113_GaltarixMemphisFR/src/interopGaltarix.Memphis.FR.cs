/*
 * Declares managed views of a native recognition component's COM interfaces, so callers can read
 * whole documents, zones or zone images into Galtarix.Cascade.XDoc objects, supply licensing data,
 * edit blank-out regions, and run page recognition. Every member is a declaration only. The
 * runtime forwards each call to the COM object and converts strings to and from BSTR, the one
 * string array from a SAFEARRAY, and objects to interface pointers. Page recognition starts from a
 * profile: CreateRecognizer yields an IMpsPageRecognizer, whose Recognize and Recognize2 methods
 * take an IMpsPageRecogProfile as an argument. In ComImport interfaces the textual order of
 * members fixes their vtable slots, so members must not be reordered, inserted or removed.
 */
namespace Galtarix.Memphis.FR {
    /// <summary>
    /// ComImport with Guid makes a cast to this interface perform a QueryInterface for that
    /// identifier. With no InterfaceType attribute, the runtime treats the interface as dual and
    /// makes early-bound calls through vtable slots in declaration order. The DispId values matter
    /// only to callers that go through IDispatch.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("2B94CCCB-7427-4707-B460-8FC36772E782")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMpsOCRFR {
        /// <summary>
        /// No member in these interfaces uses PreserveSig, so a failing HRESULT from the native
        /// side surfaces as an exception instead of a return code. Declared return types, such as
        /// the int of GetPredefinedLanguageCount, are the native [out, retval] values.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        void Init();
        
        /// <summary>
        /// Occupies the slot directly after Init. Its DispId of 2 has no effect on which native
        /// function an early-bound call reaches.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        void Deinit();
        
        /// <summary>
        /// Both arguments cross as interface pointers (UnmanagedType.Interface). The method returns
        /// nothing, so any outcome is visible only through the objects passed in or through the
        /// component's own state.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        void ReadDocument([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.ICscXDocument pDocument, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.MpsOCRFRSettings pSettings);
        
        /// <summary>
        /// LicFile is marshaled as a BSTR for the duration of the call, and LicType is passed
        /// unchanged as a 32-bit integer. Both are marked [In], so nothing is copied back.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        void SetLicenseFile([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string LicFile, [System.Runtime.InteropServices.In()] int LicType);
        
        /// <summary>
        /// Unlike ReadDocument, this takes a third interface pointer, an ICscXDocSubField, which
        /// the caller supplies to receive the zone's result.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        void ReadZone([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.ICscXDocument pDocument, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.MpsOCRFRZoneSettings pZoneSettings, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.ICscXDocSubField pResult);
        
        /// <summary>
        /// FHidden only hides the method from type library browsers; managed callers can still call
        /// it normally.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        int GetPredefinedLanguageCount();
        
        /// <summary>
        /// Both names come back as BSTRs, which the marshaler turns into managed strings and frees.
        /// No managed code checks LangIndex against GetPredefinedLanguageCount.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(9)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        void GetPredefinedLanguage([System.Runtime.InteropServices.In()] int LangIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pInternalName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pExternalName);
        
        /// <summary>
        /// This is declared before ReadZoneImage and ReadZone2 although its DispId (13) is higher
        /// than theirs (10 and 11). Early-bound calls follow declaration order, so this sequence
        /// must match the native vtable exactly.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(13)]
        int GetPredefinedLanguageCountNew();
        
        /// <summary>
        /// Same shape as GetPredefinedLanguage but a separate slot and DispId (14), pairing with
        /// GetPredefinedLanguageCountNew. Nothing on the managed side prevents mixing a count from
        /// one pair with the getter of the other.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(14)]
        void GetPredefinedLanguageNew([System.Runtime.InteropServices.In()] int LangIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pInternalName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pExternalName);
        
        /// <summary>
        /// pImage is a ref int, so the native side gets a pointer to the caller's 32-bit integer
        /// and any value it writes is visible afterwards. Unlike ReadZone, no document is passed.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        void ReadZoneImage(ref int pImage, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.MpsOCRFRZoneSettings pZoneSettings, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.ICscXDocSubField pResult);
        
        /// <summary>
        /// Same parameter list as ReadZone but a distinct slot and DispId (11). Switching a caller
        /// from one to the other changes which native function runs, even though the managed
        /// signatures match.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(11)]
        void ReadZone2([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.ICscXDocument pDocument, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.MpsOCRFRZoneSettings pZoneSettings, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.ICscXDocSubField pResult);
    }
    
    /// <summary>
    /// A separate interface with its own Guid: casting a COM object to it throws
    /// InvalidCastException when the object does not answer QueryInterface for this identifier.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("E329D2F3-2574-49F2-9C54-BD542C6955EE")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMpsOCRFRLicensing {
        /// <summary>
        /// The three text values go in as BSTRs and CheckSum as a plain 32-bit integer. The same
        /// signature reappears with DispId 6 in both profile interfaces.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        void ActivateLicense([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CompanyName, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DeveloperName, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ExpirationDate, [System.Runtime.InteropServices.In()] int CheckSum);
    }
    
    /// <summary>
    /// Zone settings kept as an indexed list of blank-out regions. Note that the read methods above
    /// type their settings parameter as MpsOCRFRZoneSettings, not as this interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("00B8A80D-B251-4C22-A21E-9D04A57B3184")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMpsOCRFRZoneSettings {
        /// <summary>
        /// Callers iterate with this count and GetBlankOutRegion; no managed code bounds Idx
        /// against it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        int GetBlankOutRegionCount();
        
        /// <summary>
        /// The region comes back as an interface pointer that the runtime wraps in a callable
        /// wrapper for managed use.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Memphis.FR.MpsFRBlankOutRegion GetBlankOutRegion([System.Runtime.InteropServices.In()] int Idx);
        
        /// <summary>
        /// pVal is an input-only interface pointer; the method reports nothing back except through
        /// a failing HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        void AddBlankOutRegion([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.MpsFRBlankOutRegion pVal);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(9)]
        void ClearBlankOutRegions();
    }
    
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("5A855C32-6956-4A2F-B372-32E3C5EE651E")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsPageRecogProfile : Galtarix.Memphis.FR.IMpsRecogProfile {
        /// <summary>
        /// The interface derives from IMpsRecogProfile, yet members are declared here again. A C#
        /// interface that inherits a ComImport interface does not inherit its vtable slots, so the
        /// derived declaration must list every slot in order. The new modifier hides the inherited
        /// ActivateLicense, so calls through this type use this slot.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        new void ActivateLicense([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CompanyName, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DeveloperName, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ExpirationDate, [System.Runtime.InteropServices.In()] int CheckSum);
        
        /// <summary>
        /// Both outputs are explicitly [Out] BSTRs. The marshaler allocates nothing going in and
        /// converts and frees the returned strings.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        void GetControlInfo([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.Out()] out string pDllname, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.Out()] out string pClassname);
        
        /// <summary>
        /// The native SAFEARRAY of BSTR elements is converted into a managed string[] holding one
        /// string per element.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(13)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)]
        string[] GetDependentProfileGuids();
        
        /// <summary>
        /// Declared to return the base IMpsRecogProfile. A caller that needs page-profile members
        /// must cast the result, which triggers another QueryInterface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(997)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Memphis.FR.IMpsRecogProfile Clone();
        
        /// <summary>
        /// Clone, Copy and Equals share the hidden DispIds 997 to 999. The argument of Copy is an
        /// input-only interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(998)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        void Copy([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.IMpsRecogProfile pOther);
        
        /// <summary>
        /// This overload takes IMpsRecogProfile and does not override object.Equals. A call whose
        /// argument has static type object still binds to object.Equals and compares references,
        /// not profiles. The bool result crosses as a VARIANT_BOOL, the default for bool in COM
        /// interface methods.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(999)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        bool Equals([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.IMpsRecogProfile pOther);
        
        /// <summary>
        /// In both profile interfaces, CreateRecognizer is the only member that yields an
        /// IMpsPageRecognizer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(20)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Memphis.FR.IMpsPageRecognizer CreateRecognizer();
        
        /// <summary>
        /// The returned BSTR is converted to a managed string and freed by the marshaler.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(22)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetWordSeparators();
        
        /// <summary>
        /// Like Equals, this returns a VARIANT_BOOL that the marshaler turns into a managed bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(27)]
        bool IsImageTransferModeFileBased();
    }
    
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("B145A6A6-6B18-4746-8614-B037490D334B")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FNonExtensible | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsPageRecogProfileFR : Galtarix.Memphis.FR.IMpsPageRecogProfile {
        /// <summary>
        /// Repeats every IMpsPageRecogProfile member in the same order and with the same DispIds
        /// (6, 7, 13, 997, 998, 999, 20, 22, 27) before adding one member. It does so for the same
        /// slot-layout reason, so a change to the base declarations must be mirrored here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        new void ActivateLicense([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CompanyName, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string DeveloperName, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ExpirationDate, [System.Runtime.InteropServices.In()] int CheckSum);
        
        /// <summary>
        /// If this redeclaration drifts from the base one in signature or position, early-bound
        /// calls through IMpsPageRecogProfileFR land in the wrong native slot.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        void GetControlInfo([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.Out()] out string pDllname, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.Out()] out string pClassname);
        
        /// <summary>
        /// Same SAFEARRAY-of-BSTR conversion to string[] as in the base declaration.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(13)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)]
        string[] GetDependentProfileGuids();
        
        /// <summary>
        /// Still typed to return IMpsRecogProfile, matching the base slot, even when called through
        /// the FR interface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(997)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Memphis.FR.IMpsRecogProfile Clone();
        
        /// <summary>
        /// Takes the base profile type, so any profile interface pointer is accepted at the managed
        /// level.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(998)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        void Copy([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.IMpsRecogProfile pOther);
        
        /// <summary>
        /// As in the base declaration, this overload leaves object.Equals in place for arguments
        /// typed as object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(999)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        bool Equals([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.IMpsRecogProfile pOther);
        
        /// <summary>
        /// Returns the same recognizer interface as the base slot.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(20)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Memphis.FR.IMpsPageRecognizer CreateRecognizer();
        
        /// <summary>
        /// Same BSTR return handling as in the base declaration.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(22)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetWordSeparators();
        
        /// <summary>
        /// The last inherited slot; anything added to IMpsPageRecogProfile after it would have to
        /// be inserted above CheckForHandprintLanguage.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(27)]
        bool IsImageTransferModeFileBased();
        
        /// <summary>
        /// Language goes in as a BSTR, and the answer comes back through an out bool instead of a
        /// return value. Being declared last, it occupies the slot after
        /// IsImageTransferModeFileBased.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(129)]
        void CheckForHandprintLanguage([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Language, [System.Runtime.InteropServices.Out()] out bool isHandprintLang);
    }
    
    /// <summary>
    /// The recognizer reached through CreateRecognizer on a page profile. It keeps its own DispId
    /// numbering, starting at 4.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("9AC3653F-233B-45DC-90C2-93D123B150A3")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IMpsPageRecognizer {
        /// <summary>
        /// Like the Init of IMpsOCRFR this returns nothing, and failures surface as exceptions.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        void Init();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        void Deinit();
        
        /// <summary>
        /// Handles one page per call, chosen by PageNr. The document and the profile are both
        /// input-only interface pointers.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        void Recognize([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.ICscXDocument pCscXDoc, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.IMpsPageRecogProfile pMpsProfile, [System.Runtime.InteropServices.In()] int PageNr);
        
        /// <summary>
        /// Both version strings are [Out] BSTRs that come back as managed strings.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        void GetVersion([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.Out()] out string pEngine, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.Out()] out string Build);
        
        /// <summary>
        /// This is a COM method named Dispose. The interface does not derive from IDisposable, so a
        /// using statement on it does not compile, and calling it does not release the runtime
        /// callable wrapper, which Marshal.ReleaseComObject does.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(9)]
        [System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        void Dispose();
        
        /// <summary>
        /// Takes the same document and profile as Recognize, plus paragraph-detection parameters
        /// and a bool that crosses as a VARIANT_BOOL. PageNr moves to the fourth position, so
        /// arguments cannot be carried over from a Recognize call unchanged.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        void Recognize2([System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.ICscXDocument pCscXDoc, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.IMpsPageRecogProfile pMpsProfile, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.FR.IMpsParagraphDetectionParams pMpsParagraphDetectionParams, [System.Runtime.InteropServices.In()] int PageNr, [System.Runtime.InteropServices.In()] bool handleSporadicErrorAsEmptyPage);
    }
}
