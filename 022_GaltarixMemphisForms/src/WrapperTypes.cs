// Wrapper types of this type library that callers or the library's own files use and that no file of the first
// commit holds, written from the files beside them: coclass interfaces (the Guid and interfaces of their ...Class),
// I... interfaces (the members of the ...Class that implements them), ..._Event interfaces (from the ..._Events
// source interfaces and their delegates); where neither exists, the type that callers name, with the members that
// callers use. Guids that no file gives are derived from the type's name.
namespace Galtarix.Memphis.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("09C80FA2-4F05-4820-8B67-3BDE58BC52AE"), CoClass(typeof(MpsFormPreprocessingMethodRegistryClass))]
    public partial interface MpsFormPreprocessingMethodRegistry : IMpsFormPreprocessingMethodRegistry
    {
    }

    [ComImport, Guid("E1B1474E-3405-44A2-A0B6-C1AEE78F7EB0"), CoClass(typeof(MpsFormRegistrationClass))]
    public partial interface MpsFormRegistration : IMpsFormRegistration
    {
    }

    [ComImport, Guid("0F0DADE3-F6BF-35CE-A3B2-39DE41552EE8"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsFormZones
    {
        /// <summary>
        /// C# lets callers write new MpsFormZones(), because that interface names MpsFormZonesClass
        /// as its coclass; the object is then used through this interface. Append takes the zone as
        /// a COM interface pointer, since MpsFormZone is itself an imported interface. For
        /// early-bound calls, the order of declaration sets the vtable slot of each member after
        /// the IDispatch methods.
        /// </summary>
        [DispId(1)]
        void Append([In, MarshalAs(UnmanagedType.Interface)] MpsFormZone pZone);

        /// <summary>
        /// Remove takes a position, not a zone object. This declaration does not set whether
        /// positions count from zero or one, or what happens out of range. A failed HRESULT from
        /// the object reaches the caller as an exception.
        /// </summary>
        [DispId(2)]
        void Remove([In] int Index);

        /// <summary>
        /// The DispIds jump from 2 to 4. Late-bound callers address members by these numbers, so
        /// they must stay exactly as declared, whatever the order of the methods.
        /// </summary>
        [DispId(4)]
        void Clear();
    }

    [ComImport, Guid("D9B79A76-3524-44C5-BE35-B36A052D3F12"), CoClass(typeof(MpsFormZonesClass))]
    public partial interface MpsFormZones : IMpsFormZones
    {
    }

    [ComImport, Guid("02FA8FC9-F3F1-3266-901A-BA8ADA487073"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsIPPBlobRemoval : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// Fifteen hidden placeholders, dummy6 through dummy20, take DispIds 6 to 20 and, for
        /// early-bound calls, the vtable slots in between. Deleting or reordering any of them moves
        /// GetControlInfo to another slot, and a call would then reach a different method of the
        /// COM object. FHidden keeps them out of type library browsers.
        /// </summary>
        [DispId(6)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy6();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(7)]
        void dummy7();

        [DispId(8)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy8();

        [DispId(9)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy9();

        [DispId(10)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy10();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(11)]
        void dummy11();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(12)]
        void dummy12();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(13)]
        void dummy13();

        [DispId(14)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy14();

        [DispId(15)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy15();

        [DispId(16)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy16();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(17)]
        void dummy17();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(18)]
        void dummy18();

        [DispId(19)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy19();

        [DispId(20)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy20();

        /// <summary>
        /// The two results come back as BSTR out parameters, which the interop marshaler turns into
        /// managed strings. The caller must pass variables and reads both after the call. DispId
        /// 200 stands apart from the 6 to 20 block, so neither it nor the placeholders may be
        /// renumbered.
        /// </summary>
        [DispId(200)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }

    [ComImport, Guid("F350EBB0-524A-4FC1-8BD8-4EA507B971F3"), CoClass(typeof(MpsIPPBlobRemovalClass))]
    public partial interface MpsIPPBlobRemoval : IMpsIPPBlobRemoval
    {
    }

    [ComImport, Guid("3BFF12CE-F449-3CAA-A830-180662D4655E"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsIPPDespeckle : IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// The same fifteen hidden placeholders as in IMpsIPPBlobRemoval, with the same DispIds.
        /// The two declarations therefore line up slot for slot up to GetControlInfo.
        /// </summary>
        [DispId(6)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy6();

        [DispId(7)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy7();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(8)]
        void dummy8();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(9)]
        void dummy9();

        [DispId(10)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy10();

        [DispId(11)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy11();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(12)]
        void dummy12();

        [DispId(13)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy13();

        [DispId(14)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy14();

        [DispId(15)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy15();

        [DispId(16)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy16();

        [DispId(17)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy17();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(18)]
        void dummy18();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(19)]
        void dummy19();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(20)]
        void dummy20();

        /// <summary>
        /// Same signature and DispId 200 as the blob removal interface. Code that reads the two out
        /// strings can treat either object alike once it has cast to the right interface.
        /// </summary>
        [DispId(200)]
        void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }

    [ComImport, Guid("69472269-677E-40C7-9994-F8096A0A5171"), CoClass(typeof(MpsIPPDespeckleClass))]
    public partial interface MpsIPPDespeckle : IMpsIPPDespeckle
    {
    }

    [ComImport, Guid("DEB43603-A6E1-4C68-A64A-A5949DB79591"), CoClass(typeof(MpsIPPFilter0Class))]
    public partial interface MpsIPPFilter0 : IMpsIPPFilter0
    {
    }

    [ComImport, Guid("ADCE7CAC-40ED-4D83-866B-6C2C1A20A955"), CoClass(typeof(MpsIPPFilter1Class))]
    public partial interface MpsIPPFilter1 : IMpsIPPFilter1
    {
    }

    [ComImport, Guid("6D92EE31-E43F-4446-B5BD-B809E9F77D94"), CoClass(typeof(MpsIPPFilter2Class))]
    public partial interface MpsIPPFilter2 : IMpsIPPFilter2
    {
    }

    [ComImport, Guid("33693A2B-D328-43E5-9BD7-D71ACA5B870C"), CoClass(typeof(MpsIPPFilter3Class))]
    public partial interface MpsIPPFilter3 : IMpsIPPFilter3
    {
    }

    [ComImport, Guid("5738E712-10D9-4286-81BE-025416FF066E"), CoClass(typeof(MpsIPPFilter4Class))]
    public partial interface MpsIPPFilter4 : IMpsIPPFilter4
    {
    }

    [ComImport, Guid("A1D0B670-5004-4FB4-8B67-E06EAA6175D9"), CoClass(typeof(MpsIPPFilter5Class))]
    public partial interface MpsIPPFilter5 : IMpsIPPFilter5
    {
    }

    [ComImport, Guid("B388E4F6-8D5E-42A3-B980-D030CBB74B36"), CoClass(typeof(MpsIPPFilter6Class))]
    public partial interface MpsIPPFilter6 : IMpsIPPFilter6
    {
    }

    [ComImport, Guid("E2A5B109-33D4-4AE0-BC34-B09232E577BD"), CoClass(typeof(MpsIPPFilter7Class))]
    public partial interface MpsIPPFilter7 : IMpsIPPFilter7
    {
    }

    [ComImport, Guid("0F564897-8FDE-4BD7-B52D-D4B6B7C4B7E0"), CoClass(typeof(MpsIPPRemoveLinesClass))]
    public partial interface MpsIPPRemoveLines : IMpsIPPRemoveLines
    {
    }

    [ComImport, Guid("A96F8C20-41F7-3515-841F-99A49B76BF41"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsImageCleanupProfile
    {
        /// <summary>
        /// Create hands back a profile typed by the coclass interface, marshaled as an interface
        /// pointer. InternalCall marks this member, like the rest of these interfaces, as having no
        /// managed body.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] [return: MarshalAs(UnmanagedType.Interface)]
        MpsImageCleanupProfile Create();

        /// <summary>
        /// Clone, Copy and Equals share the hidden ids 997 to 999, well away from the public ids.
        /// The profiles collection below reuses 997 and 998 for its own Clone and Copy.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(997)] [return: MarshalAs(UnmanagedType.Interface)]
        MpsImageCleanupProfile Clone();

        /// <summary>
        /// pOther is passed in only and the method returns nothing. Any effect therefore shows in
        /// the state of the object it is called on.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(998), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void Copy([In, MarshalAs(UnmanagedType.Interface)] MpsImageCleanupProfile pOther);

        /// <summary>
        /// A bool with no MarshalAs in a COM interface is marshaled as VARIANT_BOOL. This Equals is
        /// a separate overload from object.Equals(object): with an MpsImageCleanupProfile argument,
        /// overload resolution picks this one, and the call goes to the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(999), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        bool Equals([In, MarshalAs(UnmanagedType.Interface)] MpsImageCleanupProfile pOther);
    }

    [ComImport, Guid("972026A3-48B2-4E51-B9DE-166D6C8DDE60"), CoClass(typeof(MpsImageCleanupProfileClass))]
    public partial interface MpsImageCleanupProfile : IMpsImageCleanupProfile
    {
    }

    [ComImport, Guid("12E58BFF-E7C0-31AC-B8F3-41A80580DF01"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsImageCleanupProfiles
    {
        /// <summary>
        /// Save and Load take the stream as a plain int, not as an interface pointer. The caller
        /// passes whatever 32-bit value the COM object expects; nothing in this declaration checks
        /// it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void Save([In] int Stream);

        /// <summary>
        /// Load pairs with Save and takes the same kind of int stream value, at the next DispId.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void Load([In] int Stream);

        /// <summary>
        /// DispId 4 is not declared here. The ids run 1 to 3 and 5 to 18, plus the hidden 997 and
        /// 998.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Clear();

        /// <summary>
        /// ItemExistsById and ItemExistsByName let a caller test a key before calling get_ItemById
        /// or get_ItemByName. What those getters do with an absent key is decided by the COM
        /// object, not by this declaration.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        bool ItemExistsById([In] int ID);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        bool ItemExistsByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// SpecialName and the get_ prefix give these the form of indexed property getters. No
        /// property is declared, so C# callers invoke get_ItemById(id) as an ordinary method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(7)] [return: MarshalAs(UnmanagedType.Interface)]
        MpsImageCleanupProfile get_ItemById([In] int ID);

        /// <summary>
        /// This is the name-keyed twin of get_ItemById. The name crosses as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(8)] [return: MarshalAs(UnmanagedType.Interface)]
        MpsImageCleanupProfile get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Append takes the coclass interface type. An object from new MpsImageCleanupProfile(),
        /// Create or Clone can be passed directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        void Append([In, MarshalAs(UnmanagedType.Interface)] MpsImageCleanupProfile Item);

        /// <summary>
        /// Items can be removed by position (Remove), by ID or by name. Position and ID are both
        /// ints, so passing one in place of the other compiles; keep track of which kind a value
        /// is.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        void Remove([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        void RemoveById([In] int ID);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Rename addresses the item by position, not by ID, unlike RemoveById and Export.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        void Rename([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// pName is passed by reference in both directions. The caller supplies a candidate name
        /// and reads back whatever the object writes into it. C# requires the variable to hold a
        /// value before the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
        void GetUniqueName([In, Out, MarshalAs(UnmanagedType.BStr)] ref string pName);

        /// <summary>
        /// Export picks the profile by ID, not by position, and writes it to FileName.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        void Export([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In] int ProfileId);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(16)]
        int Import([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// bIncrease crosses as VARIANT_BOOL. SetNextId takes the new value directly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
        int GetNextId([In] bool bIncrease);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(18)]
        void SetNextId([In] int NewVal);

        /// <summary>
        /// Clone and Copy act on whole collections. They are typed with the coclass interface, so
        /// the result can be used through either interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(997), TypeLibFunc(TypeLibFuncFlags.FHidden)] [return: MarshalAs(UnmanagedType.Interface)]
        MpsImageCleanupProfiles Clone();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(998), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void Copy([In, MarshalAs(UnmanagedType.Interface)] MpsImageCleanupProfiles pOther);
    }

    [ComImport, Guid("CE0F993A-0438-41A2-9D9D-AA22702A6DD1"), CoClass(typeof(MpsImageCleanupProfilesClass))]
    public partial interface MpsImageCleanupProfiles : IMpsImageCleanupProfiles
    {
    }

    [ComImport, Guid("5692ADE5-C3E0-34AC-85F8-DA333DC5478C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsImagePreprocessing
    {
        /// <summary>
        /// AddPrepMethod, InsertPrepMethod, DeletePrepMethod, GetPrepMethodCount and GetPrepMethod
        /// form an index-based list interface. A caller can walk it with GetPrepMethodCount and
        /// then GetPrepMethod(i).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void AddPrepMethod([In, MarshalAs(UnmanagedType.Interface)] IMpsFormPreprocessingMethod pPrepMethod);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        int GetPrepMethodCount();

        /// <summary>
        /// PrepMethodIndex has no [In], but an int passed by value is marshaled in only by default.
        /// The result is typed by the base interface, so reaching a concrete method type needs a
        /// cast.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)] [return: MarshalAs(UnmanagedType.Interface)]
        IMpsFormPreprocessingMethod GetPrepMethod(int PrepMethodIndex);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void DeletePrepMethod([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        void Clear();

        /// <summary>
        /// Preprocess takes the original image and returns an ICscImage. The declaration does not
        /// say whether the result is the same object or a new one, so callers should not assume
        /// pOrigImage is left untouched.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)] [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage Preprocess([In, MarshalAs(UnmanagedType.Interface)] ICscImage pOrigImage);

        /// <summary>
        /// InsertPrepMethod has DispId 7 and is declared after Preprocess, so its vtable slot
        /// follows Preprocess. Moving it up beside AddPrepMethod would shift the slots of both.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        void InsertPrepMethod([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] IMpsFormPreprocessingMethod pPrepMethod);
    }

    [ComImport, Guid("F23E0AFF-7514-4131-85E9-C597D17D0252"), CoClass(typeof(MpsImagePreprocessingClass))]
    public partial interface MpsImagePreprocessing : IMpsImagePreprocessing
    {
    }

    [ComImport, Guid("CB9BDB4C-DC87-39D2-B42E-702A9698FE8F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsImagePreprocessingMethodRegistry
    {
        /// <summary>
        /// get_Displayname and get_Description take a position, which get_ItemIndex gives for a
        /// name. ItemExists tests a name before that lookup.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)] [return: MarshalAs(UnmanagedType.BStr)]
        string get_Displayname([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(4)] [return: MarshalAs(UnmanagedType.BStr)]
        string get_Description([In] int Index);

        /// <summary>
        /// CreatePrepMethod returns the base interface. Casting the result to, for example,
        /// IMpsIPPDespeckle performs a COM QueryInterface, which is needed to reach GetControlInfo.
        /// The cast throws InvalidCastException if the object lacks that interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] [return: MarshalAs(UnmanagedType.Interface)]
        IMpsFormPreprocessingMethod CreatePrepMethod([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(7)]
        int get_ItemIndex([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Refresh and InitPrepMethodList take no arguments and return nothing. Their whole effect
        /// lies in the registry object's own state.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        void Refresh();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        void InitPrepMethodList();
    }

    [ComImport, Guid("2542594F-560D-41F1-8E50-2D6B6C126C74"), CoClass(typeof(MpsImagePreprocessingMethodRegistryClass))]
    public partial interface MpsImagePreprocessingMethodRegistry : IMpsImagePreprocessingMethodRegistry
    {
    }

    [ComImport, Guid("4538DF9D-FF8E-30DC-8AD4-970C92DC2E50"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsPageRecogProfileRegistry
    {
        /// <summary>
        /// This registry has the same reader layout as the preprocessing registry, but it is keyed
        /// by ClassName, and its ids run from 3 to 10.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(3)] [return: MarshalAs(UnmanagedType.BStr)]
        string get_Displayname([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(4)] [return: MarshalAs(UnmanagedType.BStr)]
        string get_Description([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)]
        bool ItemExists([In()] [MarshalAs(UnmanagedType.BStr)] string ClassName);

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(6)]
        int get_ItemIndex([In()] [MarshalAs(UnmanagedType.BStr)] string ClassName);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)]
        void Refresh();

        /// <summary>
        /// There are two factories: one by position and one by ClassName. A position from
        /// get_ItemIndex(ClassName) fits CreatePageRecogProfileByIndex.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(8)] [return: MarshalAs(UnmanagedType.Interface)]
        IMpsPageRecogProfile CreatePageRecogProfileByIndex([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(9)] [return: MarshalAs(UnmanagedType.Interface)]
        IMpsPageRecogProfile CreatePageRecogProfileByClassname([In()] [MarshalAs(UnmanagedType.BStr)] string ClassName);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)]
        void InitPageRecogProfileList();
    }

    [ComImport, Guid("06F1822D-F40F-413D-BD8B-38C8CEC1CF61"), CoClass(typeof(MpsPageRecogProfileRegistryClass))]
    public partial interface MpsPageRecogProfileRegistry : IMpsPageRecogProfileRegistry
    {
    }

    [ComImport, Guid("CD108AA8-A325-31E2-91CD-5754625504FF"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsPageRecognizing
    {
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)]
        void Init();

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)]
        void Deinit();

        /// <summary>
        /// Recognize returns nothing, so its results appear in the objects passed or in the state
        /// of the recognizer. PageNr is a plain int that is not checked here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)]
        void Recognize([In()] [MarshalAs(UnmanagedType.Interface)] ICscXDocument pCscXDoc, [In()] [MarshalAs(UnmanagedType.Interface)] IMpsPageRecogProfile pMpsProfile, [In()] int PageNr);

        /// <summary>
        /// The method takes three BSTR strings and an int and returns nothing. Because the method
        /// is not marked PreserveSig, a failed HRESULT surfaces as an exception rather than as a
        /// return value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)]
        void ActivateLicense([In()] [MarshalAs(UnmanagedType.BStr)] string CompanyName, [In()] [MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In()] [MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In()] int CheckSum);

        /// <summary>
        /// Recognize2 sits at DispId 6, since id 5 is not declared. It adds a VARIANT_BOOL flag and
        /// a paragraph detection params object, which a caller can build with new
        /// MpsParagraphDetectionParams() before the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)]
        void Recognize2([In()] [MarshalAs(UnmanagedType.Interface)] ICscXDocument pCscXDoc, [In()] [MarshalAs(UnmanagedType.Interface)] IMpsPageRecogProfile pMpsProfile, [In()] int PageNr, [In()] bool handleSporadicErrorAsEmptyPage, [In()] [MarshalAs(UnmanagedType.Interface)] MpsParagraphDetectionParams pMpsParagraphDetectionParams);
    }

    [ComImport, Guid("D40A5DB7-CBD9-46B7-B43A-067F1E6D32F6"), CoClass(typeof(MpsPageRecognizingClass))]
    public partial interface MpsPageRecognizing : IMpsPageRecognizing, _IMpsPageRecognizingEvents_Event
    {
    }

    [ComImport, Guid("8661977E-71BD-3806-A08B-A16681065F18"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsRecogProfiles
    {
        /// <summary>
        /// This collection mirrors IMpsImageCleanupProfiles for ids 1 to 14, but Export, Import and
        /// the next-id members use 19 to 22 instead of 15 to 18. DispIds cannot be copied from one
        /// collection to the other.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)]
        void Save([In()] int Stream);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)]
        void Load([In()] int Stream);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)]
        void Clear();

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)]
        bool ItemExistsById([In()] int ID);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)]
        bool ItemExistsByName([In()] [MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(7)] [return: MarshalAs(UnmanagedType.Interface)]
        IMpsRecogProfile get_ItemById([In()] int ID);

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(8)] [return: MarshalAs(UnmanagedType.Interface)]
        IMpsRecogProfile get_ItemByName([In()] [MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(9)]
        void Append([In()] [MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile Item);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)]
        void Remove([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)]
        void RemoveById([In()] int ID);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(12)]
        void RemoveByName([In()] [MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(13)]
        void Rename([In()] int Index, [In()] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// The name is passed in and read back through the same ref variable, which must be
        /// assigned before the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(14)]
        void GetUniqueName([In()] [Out()] [MarshalAs(UnmanagedType.BStr)] ref string pName);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(19)]
        void Export([In()] [MarshalAs(UnmanagedType.BStr)] string FileName, [In()] int ProfileId);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(20)]
        int Import([In()] [MarshalAs(UnmanagedType.BStr)] string FileName);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(21)]
        int GetNextId([In()] bool bIncrease);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(22)]
        void SetNextId([In()] int NewVal);

        /// <summary>
        /// ItemExistsByGuid and get_ItemByGuid take the GUID as a BSTR string, not as System.Guid.
        /// The COM object, not .NET, compares the text.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(23)]
        bool ItemExistsByGuid([In()] [MarshalAs(UnmanagedType.BStr)] string GUID);

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(24)] [return: MarshalAs(UnmanagedType.Interface)]
        IMpsRecogProfile get_ItemByGuid([In()] [MarshalAs(UnmanagedType.BStr)] string GUID);

        /// <summary>
        /// Clone and Copy keep the hidden ids 997 and 998 but are declared between ids 24 and 25.
        /// Their vtable slots therefore lie before GetFallBackGuid, because declaration order, not
        /// DispId order, sets the slots.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(997)] [return: MarshalAs(UnmanagedType.Interface)] [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        MpsRecogProfiles Clone();

        [MethodImpl(MethodImplOptions.InternalCall)] [TypeLibFunc(TypeLibFuncFlags.FHidden)] [DispId(998)]
        void Copy([In()] [MarshalAs(UnmanagedType.Interface)] MpsRecogProfiles pOther);

        /// <summary>
        /// GetFallBackGuid and SetFallBackGuid are keyed by an int ID and carry the GUID as a BSTR
        /// string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(25)] [return: MarshalAs(UnmanagedType.BStr)]
        string GetFallBackGuid([In()] int ID);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(26)]
        void SetFallBackGuid([In()] int ID, [In()] [MarshalAs(UnmanagedType.BStr)] string pProfieGuid);
    }

    [ComImport, Guid("B37BD6FC-6141-450D-B839-184B3571F8C5"), CoClass(typeof(MpsRecogProfilesClass))]
    public partial interface MpsRecogProfiles : IMpsRecogProfiles
    {
    }

    [ComImport, Guid("A6145E2C-DC68-3968-91B2-B7566FFAAB9F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsTextFinder
    {
        /// <summary>
        /// Ids 2, 3 and 5 are not declared on this interface, so its members use 1, 4, 6, 7 and 8.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)]
        void Clear();

        /// <summary>
        /// The returned match exposes only read-only Left, Top, Width, Height and Confidence.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] [return: MarshalAs(UnmanagedType.Interface)]
        MpsTextTemplateMatch GetTemplateMatch(int Index);

        /// <summary>
        /// The arguments are an image, four ints for a rectangle, the text, a zone profile, and
        /// then eight more ints. All of them are passed by value and in only. Since most are ints,
        /// swapping two of them still compiles, so the argument order must be kept exactly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)]
        bool Match([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height, [MarshalAs(UnmanagedType.BStr)] string Text, [MarshalAs(UnmanagedType.Interface)] IMpsZoneRecogProfile pZoneProfile, int MatchLeft, int MatchTop, int MatchWidth, int MatchHeight, int MatchOffsetX, int MatchOffsetY, int OffsetX, int OffsetY);

        /// <summary>
        /// MatchText compares a recognized text with its character data against SearchText. The
        /// bool result crosses as VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)]
        bool MatchText([MarshalAs(UnmanagedType.Interface)] ICscXDocChars pRecognitionChars, [MarshalAs(UnmanagedType.BStr)] string recognitionText, [MarshalAs(UnmanagedType.BStr)] string SearchText);

        /// <summary>
        /// The rectangle is given as left, top, width and height, like the other rectangle
        /// parameters in this file. The text comes back as a BSTR converted to a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(8)] [return: MarshalAs(UnmanagedType.BStr)]
        string TextFromRectangle([MarshalAs(UnmanagedType.Interface)] ICscXDocChars pXDocChars, int Left, int Top, int Width, int Height);
    }

    [ComImport, Guid("64F4E412-D6B2-438B-8FCC-5E875591D9E5"), CoClass(typeof(MpsTextFinderClass))]
    public partial interface MpsTextFinder : IMpsTextFinder
    {
    }

    [ComImport, Guid("CA803D2C-621A-3482-A9E1-829F28B5765C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsZoneRecogProfileRegistry
    {
        /// <summary>
        /// This registry has the same reader layout as the page registry, plus get_Subtype at id 5.
        /// All later ids shift up by one compared with the page registry.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(3)] [return: MarshalAs(UnmanagedType.BStr)]
        string get_Displayname([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(4)] [return: MarshalAs(UnmanagedType.BStr)]
        string get_Description([In()] int Index);

        /// <summary>
        /// The MpsRecogSubtype result crosses as its underlying integer. A value the enum does not
        /// name can still arrive and is not rejected by the cast.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(5)]
        MpsRecogSubtype get_Subtype([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)]
        bool ItemExists([In()] [MarshalAs(UnmanagedType.BStr)] string ClassName);

        [MethodImpl(MethodImplOptions.InternalCall)] [SpecialName()] [DispId(7)]
        int get_ItemIndex([In()] [MarshalAs(UnmanagedType.BStr)] string ClassName);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(8)]
        void Refresh();

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(9)] [return: MarshalAs(UnmanagedType.Interface)]
        IMpsZoneRecogProfile CreateZoneRecogProfileByIndex([In()] int Index);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)] [return: MarshalAs(UnmanagedType.Interface)]
        IMpsZoneRecogProfile CreateZoneRecogProfileByClassname([In()] [MarshalAs(UnmanagedType.BStr)] string ClassName);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)]
        void InitZoneRecogProfileList();
    }

    [ComImport, Guid("F05FEA98-106C-46FA-8EF6-59C245F0A55C"), CoClass(typeof(MpsZoneRecogProfileRegistryClass))]
    public partial interface MpsZoneRecogProfileRegistry : IMpsZoneRecogProfileRegistry
    {
    }

    [ComImport, Guid("C0943F87-C93D-351F-9C09-CF4646938252"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsZoneRecognizing
    {
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)]
        void Init();

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)]
        void Deinit();

        /// <summary>
        /// The zone is given by four ints. Text and confidence return through out parameters, so
        /// both must be read from variables after the call. pCscChars is marked [In], but since it
        /// is an interface pointer the object it refers to can still be changed through its own
        /// methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)]
        void Recognize([In()] [MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In()] [MarshalAs(UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [In()] int Left, [In()] int Top, [In()] int Width, [In()] int Height, [MarshalAs(UnmanagedType.BStr)] out string pResultText, out double pResultConf, [In()] [MarshalAs(UnmanagedType.Interface)] ICscXDocChars pCscChars);

        /// <summary>
        /// This is the batched form: Count plus four SafeArrays of VT_I4, one each for lefts, tops,
        /// widths and heights. Texts and confidences return as SafeArrays of BSTR and VT_R8. The
        /// [In] attribute limits the four ref arrays to the way in, so changes the callee makes are
        /// not copied back. The declaration does not tie Count to the array lengths.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)]
        void Recognize2([In()] [MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In()] [MarshalAs(UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [In()] int Count, [In()] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_I4)] ref int[] pLefts, [In()] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_I4)] ref int[] pTops, [In()] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_I4)] ref int[] pWidths, [In()] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_I4)] ref int[] pHeights, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] out string[] pResultTexts, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_R8)] out double[] pResultConfs);

        /// <summary>
        /// ActivateLicense is at DispId 5 here but at 4 on the page recognizer. The same method
        /// name does not share one id across the two interfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)]
        void ActivateLicense([In()] [MarshalAs(UnmanagedType.BStr)] string CompanyName, [In()] [MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In()] [MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In()] int CheckSum);
    }

    [ComImport, Guid("0C5A48D9-41FF-4CB0-AB3A-E7DF5631C02C"), CoClass(typeof(MpsZoneRecognizingClass))]
    public partial interface MpsZoneRecognizing : IMpsZoneRecognizing, _IMpsZoneRecognizingEvents_Event
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("2180BEA3-46CD-33F6-9157-0161DD3AAA3B")]
    public partial interface _IMpsPageRecognizingEvents_Event
    {
        /// <summary>
        /// Callers subscribe through the MpsPageRecognizing coclass interface, which inherits this
        /// event interface. Each of the seven events has its own delegate type.
        /// </summary>
        event _IMpsPageRecognizingEvents_OnStartPageProcessingEventHandler OnStartPageProcessing;
        event _IMpsPageRecognizingEvents_OnEndPageProcessingEventHandler OnEndPageProcessing;
        event _IMpsPageRecognizingEvents_OnReportRecognizedRectEventHandler OnReportRecognizedRect;
        event _IMpsPageRecognizingEvents_OnReportPercentageEventHandler OnReportPercentage;
        event _IMpsPageRecognizingEvents_OnRotateEventHandler OnRotate;
        /// <summary>
        /// OnGetRecogProfileByID and OnGetRecogProfileByGuid also appear on the zone event
        /// interface, but with different delegate types. A handler method matching one signature
        /// may still need a separate delegate for the other.
        /// </summary>
        event _IMpsPageRecognizingEvents_OnGetRecogProfileByIDEventHandler OnGetRecogProfileByID;
        event _IMpsPageRecognizingEvents_OnGetRecogProfileByGuidEventHandler OnGetRecogProfileByGuid;
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("9AF8B4F5-161C-318B-9DD2-336CAF032637")]
    public partial interface _IMpsZoneRecognizingEvents_Event
    {
        /// <summary>
        /// The zone recognizer offers only the two profile-lookup events, which callers reach
        /// through MpsZoneRecognizing.
        /// </summary>
        event _IMpsZoneRecognizingEvents_OnGetRecogProfileByIDEventHandler OnGetRecogProfileByID;
        event _IMpsZoneRecognizingEvents_OnGetRecogProfileByGuidEventHandler OnGetRecogProfileByGuid;
    }

    [ComImport, Guid("3DB906F7-1746-343C-AF9D-A14DE35A3E51"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface IMpsFormPreprocessingMethod
    {
        /// <summary>
        /// Name is a read-only BSTR property and the only member of this base interface. Members of
        /// derived interfaces are reached after a cast.
        /// </summary>
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    [ComImport, Guid("31C5241F-6CDD-3328-9A70-87EA907C6018"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface MpsFormZone
    {
    }

    [ComImport, Guid("A829C942-E1CB-3B1E-A524-FCB5BA9C62F5"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface MpsTextTemplateMatch
    {
        /// <summary>
        /// Left, Top, Width and Height are read-only ints, the same rectangle form that Match
        /// takes.
        /// </summary>
        int Left { get; }

        int Top { get; }

        int Width { get; }

        int Height { get; }

        /// <summary>
        /// Confidence is a double, like the confidences returned by zone recognition.
        /// </summary>
        double Confidence { get; }
    }

    [ComImport, Guid("38A59068-DB30-3FDD-83F2-9B3BD2BFC2F8"), CoClass(typeof(MpsParagraphDetectionParamsClass))]
    public partial interface MpsParagraphDetectionParams : Galtarix.Memphis.FR.IMpsParagraphDetectionParams
    {
    }

    [ComImport, Guid("38A59068-DB30-3FDD-83F2-9B3BD2BFC2F8"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class MpsParagraphDetectionParamsClass : Galtarix.Memphis.FR.IMpsParagraphDetectionParams, MpsParagraphDetectionParams
    {
        /// <summary>
        /// Each property carries its DispId both on itself and on its accessors. The accessors are
        /// extern with InternalCall, so calls go straight to the COM object.
        /// </summary>
        [DispId(1)]
        public virtual extern bool IsParagraphDetectionEnabled { [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// The three sensitivity properties are doubles with ids 2 to 4. Their range is set by the
        /// COM object, not checked here.
        /// </summary>
        [DispId(2)]
        public virtual extern double VerticalSpacingSensitivity { [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(3)]
        public virtual extern double HorizontalSpacingSensitivity { [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(4)]
        public virtual extern double IndentationSpacingSensitivity { [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// FoxParagraphDetectionParams is get-only and returns a plain int.
        /// </summary>
        [DispId(5)]
        public virtual extern int FoxParagraphDetectionParams { [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    [ComImport, Guid("B2D23DE9-C3F5-3CEA-B519-448259EBF607"), CoClass(typeof(MpsFormDefClass))]
    public partial interface MpsFormDef : IMpsFormDef
    {
    }

    [ComImport, Guid("B2D23DE9-C3F5-3CEA-B519-448259EBF607"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class MpsFormDefClass : IMpsFormDef, MpsFormDef
    {
        /// <summary>
        /// Save takes no arguments, while Load takes a file name. The FileName property below can
        /// be read and set.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)]
        public virtual extern void Save();

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)]
        public virtual extern void Load([In()] [MarshalAs(UnmanagedType.BStr)] string FileName);

        public virtual extern string FileName { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Preprocessing has only a getter, while Registration can also be replaced through its
        /// setter. Both cross as interface pointers.
        /// </summary>
        public virtual extern IMpsFormPreprocessing Preprocessing { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        public virtual extern MpsFormRegistration Registration { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.Interface)] set; }
    }

    // The recognition profiles that stand for the project's default ones, as the zone locators store them in a
    // zone's profile id (zonal OCR -2, zonal OMR -3); the default OCR profile of a text anchor is the zonal OCR one.
    public enum MpsDefaultRecogProfile
    {
        /// <summary>
        /// The zonal OCR value is -2 and the zonal OMR value is -3.
        /// </summary>
        mpsDefaultRecogProfileZonalOcr = -2,
        mpsDefaultRecogProfileZonalOmr = -3,
        /// <summary>
        /// Three names share -2 and two share -3. Two of these aliases cannot both be case labels
        /// in one switch, because the values repeat. ToString on -2 or -3 may return any of the
        /// names that share it.
        /// </summary>
        mpsDefaultRecogProfileDefaultOcr = mpsDefaultRecogProfileZonalOcr,
        MpsDefaultZrOcr = mpsDefaultRecogProfileZonalOcr,
        MpsDefaultZrOmr = mpsDefaultRecogProfileZonalOmr,
        // Further names that the designer (119) uses.
        MpsDefaultRecogProfileNone = -1
    }
}
