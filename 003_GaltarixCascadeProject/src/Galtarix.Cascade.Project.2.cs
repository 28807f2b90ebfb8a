/*
 * Declares managed views of COM interfaces exposed by a native component so that .NET code can
 * call into it. The interfaces cover formatters that turn field text or document objects into
 * formatted values, a named collection of those formatters, a file-based document set with caches
 * selected by tag, a file representation cache, a folder definition that extracts, validates and
 * verifies folder data, a collection of folder field definitions, and a list of folder structure
 * rules. No method has a managed body: the runtime forwards each call to the COM object and
 * converts arguments as each MarshalAs attribute states. These are dual interfaces, so managed
 * calls go through the vtable, and the declaration order in each interface must match the
 * component's layout. DispIds are used only by late-bound IDispatch callers. Because no method
 * uses PreserveSig, a failing HRESULT is raised as an exception, and bool results are marshaled as
 * VARIANT_BOOL.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace Galtarix.Cascade.Project
{
    [Guid("9A9F6BA4-CFD5-4B35-9822-E28C347D469B"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual), ComImport]
    public partial interface ICscFieldFormatter
    {
        /// <summary>
        /// This is the text-only variant. The input goes in as a BSTR, and after the call returns
        /// the runtime converts the two out BSTRs into managed strings. The component reports its
        /// outcome through the bool, and only a failing HRESULT becomes an exception.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FormatFieldText([In, MarshalAs(UnmanagedType.BStr)] string FieldText, [Out, MarshalAs(UnmanagedType.BStr)] out string FormattedText, [Out, MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// Unlike FormatFieldText, this method receives the field object itself as an interface
        /// pointer. The callee works on the same COM object the caller holds, so any change it
        /// makes is visible through the caller's reference and nothing is copied back.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FormatField([In, MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
        /// <summary>
        /// Follows the same contract as FormatField, but for a folder-level field object.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FormatFolderField([In, MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);
        /// <summary>
        /// Takes the validation item through its interface type. It is marshaled as the same kind
        /// of interface pointer as the other Format methods.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FormatValItem([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);
        /// <summary>
        /// Follows the same contract as FormatField, but for a single table cell.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool FormatTableCell([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);
        /// <summary>
        /// FHidden keeps this member out of type library browsers. Declaring it keeps the interface
        /// covering dispatch ids 9 through 20. Because these members come after the real methods,
        /// they do not shift the real methods' vtable slots.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void dummy9();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(10)]
        void dummy10();
        [DispId(11), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(12), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy12();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(13)]
        void dummy13();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(14)]
        void dummy14();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(15)]
        void dummy15();
        /// <summary>
        /// 0x10 is 16 and 0x11 is 17. Hex and decimal forms are mixed, but the ids still run from 9
        /// to 20 without a gap.
        /// </summary>
        [DispId(0x10), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void dummy16();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(0x11)]
        void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void dummy18();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x13)]
        void dummy19();
        /// <summary>
        /// This is the last declared slot. Any member added after it takes the next vtable slot, so
        /// that slot must match the component's order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(20), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy20();
    }
    [InterfaceType(ComInterfaceType.InterfaceIsDual), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual), Guid("0FB8A157-B1EE-4C11-8D3C-9765AD3409C7"), ComImport]
    public partial interface ICscFieldFormatters
    {
        /// <summary>
        /// SpecialName gives this an accessor-style name, but no C# property wraps it, so callers
        /// invoke it as an ordinary method. The returned interface pointer arrives as a
        /// runtime-callable wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscFieldFormatter get_ItemByIndex([In] int Index);
        /// <summary>
        /// This is the name-keyed counterpart of get_ItemByIndex. ItemExists can test a name first,
        /// because if the component returns a failing HRESULT for an unknown name, it arrives here
        /// as an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscFieldFormatter get_ItemByName([MarshalAs(UnmanagedType.BStr), In] string Name);
        /// <summary>
        /// The argument is marshaled as a VARIANT, so its runtime type decides what the component
        /// receives. For example, a boxed int becomes VT_I4 and a string becomes VT_BSTR.
        /// RemoveByIndex and RemoveByName are the typed forms.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Both names travel as BSTRs. The new name becomes the key that get_ItemByName and
        /// ItemExists match against.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        /// <summary>
        /// The component's VARIANT_BOOL is converted to a managed bool, so callers get true or
        /// false rather than -1 or 0.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Maps an index to its name, which lets callers iterate by index and then use the
        /// name-based members.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ItemName([In] int Index);
        /// <summary>
        /// The collection receives an interface pointer to the caller's formatter object, not a
        /// copy, so later changes to that object are seen through the collection as well.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] ICscFieldFormatter pNewFieldFormatter);
    }
    [InterfaceType(ComInterfaceType.InterfaceIsDual), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual), ComImport, Guid("0303B243-BF96-42ED-90EE-FCBAE18C2280")]
    public partial interface ICscFileDocSet : ICscDocumentSet
    {
        /// <summary>
        /// Caches are keyed by a tag string. GetCache, SetCache and SetDefaultCache all use the
        /// same key, so a tag stored with SetCache is the one GetCache looks up.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscCache GetCache([MarshalAs(UnmanagedType.BStr)] string TagName);
        /// <summary>
        /// Stores the given cache pointer under TagName. Because ICscFileRepCache derives from
        /// ICscCache, a file representation cache can be passed here.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetCache([MarshalAs(UnmanagedType.BStr)] string TagName, [MarshalAs(UnmanagedType.Interface)] ICscCache pCache);
        /// <summary>
        /// Takes only a tag, so it selects among caches by the same key that SetCache uses.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetDefaultCache([MarshalAs(UnmanagedType.BStr)] string TagName);
        /// <summary>
        /// The "Asci" default is inserted by the C# compiler at each call site that omits RepTag.
        /// Changing it here therefore affects callers only once they are recompiled.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void LoadDocumentTree([MarshalAs(UnmanagedType.BStr)] string RepTag="Asci");
        /// <summary>
        /// The project is passed as an interface pointer. RepTag has the same compile-time default
        /// as LoadDocumentTree.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void LoadTrainingSet([MarshalAs(UnmanagedType.Interface)] CscProject pProject, [MarshalAs(UnmanagedType.BStr)] string RepTag="Asci");
        /// <summary>
        /// The DispIds here jump to 100. SetPathInfo and the three members after it form a separate
        /// run from 100 to 103 (0x65 is 101, 0x66 is 102, 0x67 is 103).
        /// </summary>
        [DispId(100), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetPathInfo([MarshalAs(UnmanagedType.BStr)] string path, [MarshalAs(UnmanagedType.BStr)] string extension);
        /// <summary>
        /// Returns a wrapper around a project object created by the component. It takes no
        /// arguments, so it relies on state already set on this set, such as the path information.
        /// </summary>
        [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscProject CreateProjectFromDirectory();
        /// <summary>
        /// Load and Save each take a single file name, passed as a BSTR.
        /// </summary>
        [DispId(0x66), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(0x67), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Save([In, MarshalAs(UnmanagedType.BStr)] string FileName);
    }
    /// <summary>
    /// Of the interfaces declared here, this is the one not marked partial. Because it derives from
    /// ICscCache, its objects can be stored through ICscFileDocSet.SetCache.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsDual), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual), Guid("78FAA373-C407-43AD-B848-66A9AC9710F4"), ComImport]
    public interface ICscFileRepCache : ICscCache
    {
        /// <summary>
        /// Open and Close form a pair. GetIsOpen reports which of the two states the cache is in.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Open();
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Close();
        /// <summary>
        /// Flush sits alongside GetModified, which reports a boolean modified state.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void Flush();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void DeleteFiles();
        /// <summary>
        /// The count is returned as a 32-bit int.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int GetDocumentCount();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        bool GetModified();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        bool GetIsOpen();
        /// <summary>
        /// Base path and base name are set separately. GetBasePath and GetBaseName read each part
        /// back.
        /// </summary>
        [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SetFileName([MarshalAs(UnmanagedType.BStr)] string BasePath, [MarshalAs(UnmanagedType.BStr)] string BaseName);
        /// <summary>
        /// Uses ref instead of a return value. The caller passes a variable, the BSTR is marshaled
        /// in both directions, and after the call the variable holds the component's value.
        /// </summary>
        [DispId(0x66), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void GetBaseName([MarshalAs(UnmanagedType.BStr)] ref string BaseName);
        [DispId(0x67), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void GetBasePath([MarshalAs(UnmanagedType.BStr)] ref string BasePath);
    }
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual), Guid("300BC3F7-D085-43CA-86CE-A40F87C27415"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public partial interface ICscFolderDef
    {
        /// <summary>
        /// Creates a child folder definition from a name and returns it as a CscFolderDef wrapper.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscFolderDef CreateChildFolder([MarshalAs(UnmanagedType.BStr), In] string FolderName);
        /// <summary>
        /// Takes no argument, so it does not say which child is removed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void DeleteChildFolder();
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Extract([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);
        /// <summary>
        /// Validate, ValidateAll (0x16 is 22) and Verify each return a bool. ValidateRules (0x1a is
        /// 26) returns an int instead.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Validate([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);
        /// <summary>
        /// The field is identified by an integer index into the folder.
        /// ForceFieldToBeValidWithDescription (0x18 is 24) adds a BSTR description.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        void ForceFieldToBeValid([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder, int FieldIndex);
        /// <summary>
        /// InitializeFolderFieldsPreserve (0x13 is 19) is a separate member with the same folder
        /// argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        void InitializeFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);
        /// <summary>
        /// Folder validation panels come as a create and delete pair (0x10 is 16, 0x11 is 17).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        void CreateFolderValidationPanel();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        void DeleteFolderValidationPanel();
        /// <summary>
        /// FieldConfirmed and FieldVerified (DispId 30) both identify a field by its folder plus an
        /// integer index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x12)]
        void FieldConfirmed([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FieldIndex);
        [DispId(0x13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void InitializeFolderFieldsPreserve([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);
        [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ValidateAll([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        void InitScriptValidationObjects();
        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ForceFieldToBeValidWithDescription([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder, [In] int FieldIndex, [In, MarshalAs(UnmanagedType.BStr)] string ForceValidDescription);
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int ValidateRules([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);
        /// <summary>
        /// Field counts come back as ints, with 0x1b as 27 and 0x1c as 28.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1b)]
        int GetInvisibleFieldCount();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1c)]
        int GetReadonlyFieldCount();
        [DispId(30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void FieldVerified([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FieldIndex);
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Verify([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pCscXFolder);
        /// <summary>
        /// The verification panel members are 0x20, which is 32, and 0x22, which is 34.
        /// </summary>
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ActivateVerificationPanel();
        [DispId(0x22), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CreateFolderVerificationPanel();
    }
    [Guid("57836D2E-DEF7-40B4-8567-2AC87A2BFCA3"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual), InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public partial interface ICscFolderFieldDefs
    {
        /// <summary>
        /// Adds a field definition by interface pointer, so the collection holds a reference to the
        /// caller's object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscFolderFieldDef pField);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscFolderFieldDef get_ItemByIndex([In] int Index);
        /// <summary>
        /// The attribute order differs from get_ItemByIndex, but the marshaling is the same: the
        /// name goes in as a BSTR and an interface pointer comes back.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(4), SpecialName, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        CscFolderFieldDef get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveByIndex([In] int Index);
        /// <summary>
        /// Moves an item from OldIndex to NewIndex. Positions used in later index-based calls are
        /// those after the move.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        void Move([In] int OldIndex, [In] int NewIndex);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Rename([MarshalAs(UnmanagedType.BStr), In] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Has the same signature as ItemExists but is a separate member with its own DispId and
        /// vtable slot.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ItemExistsRec([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }
    [Guid("625F44D4-6585-47C5-B4E6-40659542ED35"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual), ComImport, InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public partial interface ICscFolderStructureRules
    {
        /// <summary>
        /// Adds a rule by interface pointer. Unlike the other collections here, this one has no
        /// index or name getter.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] ICscFolderStructureRule pNewRule);
        /// <summary>
        /// Removes a rule by position only. Index values are ints.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Remove([In] int Index);
        /// <summary>
        /// Puts the given rule at Index, with both arguments marshaled inward only.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Replace([In] int Index, [MarshalAs(UnmanagedType.Interface), In] ICscFolderStructureRule pFolderStructureRule);
        /// <summary>
        /// Although removal and replacement are by index, lookup and renaming here are by name.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ItemExists([MarshalAs(UnmanagedType.BStr), In] string Name);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        void Rename([MarshalAs(UnmanagedType.BStr), In] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
    }
}
