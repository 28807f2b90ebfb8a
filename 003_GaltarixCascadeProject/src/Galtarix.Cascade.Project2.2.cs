/*
 * Declares COM import interfaces through which managed code drives objects of an external COM
 * server: language packages, localizable names, localizations, locator definitions and their
 * regions, main menus, masked areas, model columns and multi-field script validation. None of the
 * methods has a managed body. Each is an InternalCall runtime stub, so a call goes through the
 * interop marshaler to the COM object behind the runtime-callable wrapper. Strings cross as BSTRs,
 * object parameters as VARIANTs, and interface results come back wrapped as managed objects. With
 * the default dual layout, vtable slots follow declaration order and DispIds serve late-bound
 * callers, so member order and DispId numbers must both match the server's type library.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("1AC19645-0D53-48DD-9644-1D4B8C4174BC"), TypeLibType((short) 0x10c0)]
    public partial interface ICscLanguagePackages
    {
        /// <summary>
        /// Looks up a package by integer position. SpecialName flags the get_ prefix as an accessor
        /// name, but C# callers still call it as an ordinary method. PreserveSig is not set, so a
        /// failing HRESULT is thrown as an exception, and the interface pointer arrives through the
        /// hidden return slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLanguagePackage get_ItemByIndex([In] int Index);
        /// <summary>
        /// Same lookup keyed by a name string, which is marshaled as a BSTR that the marshaler
        /// allocates for the call and frees afterwards.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLanguagePackage get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Takes the key as a VARIANT rather than a typed value, so one entry point accepts
        /// whatever the server accepts. The typed removals below offer fixed int and string forms.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        /// <summary>
        /// Removal by position: the index is passed by value as a plain 32-bit integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void RemoveByIndex([In] int Index);
        /// <summary>
        /// Removal by name: the string goes across as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Arguments are positional BSTRs with the old name first. Swapping them still compiles,
        /// but it sends the names to the server in reverse.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        /// <summary>
        /// The bool result uses default COM interop marshaling, which is VARIANT_BOOL, so the
        /// server's nonzero value becomes true.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Maps an index to its name, the reverse of get_ItemByName. Together they let callers walk
        /// the collection by position and then address entries by name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ItemName([In] int Index);
        /// <summary>
        /// Hands the server an interface pointer to an existing package object. The parameter keeps
        /// the name pNewDict as declared.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscLanguagePackage pNewDict);
    }

    [TypeLibType((short) 0x10c0), Guid("3E4E594C-CF4D-4C81-A42B-E6E6EB47ACC2"), ComImport]
    public partial interface ICscLocalizableNames
    {
        /// <summary>
        /// Members of this interface carry both a DispId and a TypeLibFunc flag, and both must stay
        /// in step with the server's type library.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc((short) 0x40), DispId(2)]
        void RemoveByIndex([In] int Index);
        /// <summary>
        /// Existence test keyed by a language identifier string rather than by position.
        /// </summary>
        [DispId(4), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string LangID);
        /// <summary>
        /// Adds a localizable-name object, passed to the server as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc((short) 0x40), DispId(5)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscLocalizableName pNewLocalizableName);
        /// <summary>
        /// Fetches the entry for a language identifier. The result is wrapped as a managed object
        /// for the returned interface pointer.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocalizableName get_ItemByLangID([In, MarshalAs(UnmanagedType.BStr)] string LangID);
    }

    [TypeLibType((short) 0x10c0), Guid("6369A161-03E0-4926-94C5-585B4E7DC92C"), ComImport]
    public partial interface ICscLocalizations
    {
        /// <summary>
        /// Reads the text stored for a language. The bUseFallBack flag is passed through to the
        /// server unchanged, so how it changes the result depends entirely on the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetLocalization([In, MarshalAs(UnmanagedType.BStr)] string LangID, [In] bool bUseFallBack);
        /// <summary>
        /// The text comes first and the language identifier second, which is the reverse of
        /// GetLocalization, where the identifier leads.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddLocalization([In, MarshalAs(UnmanagedType.BStr)] string Localization, [In, MarshalAs(UnmanagedType.BStr)] string LangID);
        /// <summary>
        /// Takes no arguments and returns nothing, so success is signalled only by the absence of
        /// an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Clear();
        /// <summary>
        /// Property-style accessor with a parameter, so C# exposes it only as this method call, not
        /// as a property.
        /// </summary>
        [SpecialName, DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_IsDefined([In, MarshalAs(UnmanagedType.BStr)] string LangID);
        /// <summary>
        /// Returns a CscLocalizations interface pointer produced by the server.
        /// </summary>
        [DispId(8), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocalizations GetClone();
    }

    [TypeLibType((short) 0x10c0), Guid("1DB498C7-BCD3-4984-AFAD-F96D4C0A0B76"), ComImport]
    public partial interface ICscLocatorDef
    {
        /// <summary>
        /// The parameter is typed as the ICscExtractionMethod interface, so any object exposing
        /// that interface can be marshaled across as the locator method.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AssignLocatorMethod([In, MarshalAs(UnmanagedType.Interface)] ICscExtractionMethod pLocatorMethod);
        /// <summary>
        /// Parameterless counterpart of AssignLocatorMethod.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        void RemoveLocatorMethod();
        /// <summary>
        /// Deletes a sub-field by integer index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(14)]
        void DeleteSubField([In] int Index);
        /// <summary>
        /// Name-keyed existence check exposed as a getter with an argument.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        bool get_SubFieldNameExists([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
        /// <summary>
        /// Removes all sub-fields in one call, in contrast to DeleteSubField, which removes one by
        /// index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        void ClearSubFields();
        /// <summary>
        /// File name and directory are passed as two separate BSTRs, which the server receives as
        /// given.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportLocatorMethod([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string ExportPath);
        /// <summary>
        /// Mirrors ExportLocatorMethod and takes the same two arguments in the same order.
        /// </summary>
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportLocatorMethod([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string ImportPath);
    }

    [ComImport, TypeLibType((short) 0x10c0), Guid("5DD61172-065B-45EA-8985-CE0C675DCDFB")]
    public partial interface ICscLocatorDefs
    {
        /// <summary>
        /// Indexed lookup of a locator definition. The result is wrapped as a CscLocatorDef
        /// interface.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocatorDef get_ItemByIndex([In] int Index);
        /// <summary>
        /// Name-keyed counterpart of get_ItemByIndex.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocatorDef get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// VARIANT-keyed removal alongside the typed RemoveByIndex and RemoveByName.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        /// <summary>
        /// Removal by integer position.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveByIndex([In] int Index);
        /// <summary>
        /// Removal by name, marshaled as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Old name first, new name second, as in the language package collection.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        /// <summary>
        /// Existence check by name. The bool result is marshaled as VARIANT_BOOL.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Index-to-name mapping.
        /// </summary>
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ItemName([In] int Index);
        /// <summary>
        /// The reverse mapping of get_ItemName: it returns the position for a name, which can then
        /// feed Move or RemoveByIndex.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11), SpecialName]
        int get_ItemIndex([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Appends an existing locator definition object, passed as an interface pointer.
        /// </summary>
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscLocatorDef pNewLocator);
        /// <summary>
        /// Reorders the collection by taking a source index and a target index.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Move([In] int OldIndex, [In] int NewIndex);
    }

    [Guid("776125B8-AE8C-40C8-A4A9-5E3F7D44161E"), ComImport, TypeLibType((short) 0x10c0)]
    public partial interface ICscLocatorRegions
    {
        /// <summary>
        /// Ordinal DispIds start at 1 in this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Clear();
        /// <summary>
        /// Accepts a CscLocatorRegionBackgroundType, which is marshaled as the enum's underlying
        /// integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void SetBackgroundAccessibility([In] CscLocatorRegionBackgroundType Type);
        /// <summary>
        /// Read counterpart of SetBackgroundAccessibility.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        CscLocatorRegionBackgroundType GetBackgroundAccessibility();
        /// <summary>
        /// Passes the name, four double coordinates and two integer fields, and returns an int.
        /// Units and Pages go across as raw integers, and their meaning is set by the server.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        int AddRegion([In, MarshalAs(UnmanagedType.BStr)] string Name, [In] double Left, [In] double Top, [In] double Width, [In] double Height, [In] int Units, [In] int Pages);
        /// <summary>
        /// Count of regions, usable as the bound when walking GetRegion or GetRegion2 by index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        int GetRegionCount();
        /// <summary>
        /// Returns a region as an interface object.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocatorRegion GetRegion([In] int Index);
        /// <summary>
        /// Returns the same region data through out parameters instead of an object. The server
        /// fills every out value, and the name comes back as a BSTR that the marshaler turns into a
        /// string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        void GetRegion2([In] int Index, [MarshalAs(UnmanagedType.BStr)] out string pName, out double pLeft, out double pTop, out double pWidth, out double pHeight, out int pUnits, out int pPages);
        /// <summary>
        /// Removes the region at the given index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        void RemoveRegion([In] int Index);
    }

    [ComImport, TypeLibType((short) 0x10c0), Guid("2C0DB017-EF97-44C4-9AE3-D2E8D4A4A4A6")]
    public partial interface ICscMainMenu
    {
        /// <summary>
        /// Passes a CscLocalizations object as the menu caption's localized texts.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void SetCaptionLocalizations([In, MarshalAs(UnmanagedType.Interface)] CscLocalizations pVal);
    }

    [Guid("AED2C695-7C05-49AA-9FE3-EAA2DC003EAD"), ComImport, TypeLibType((short) 0x10c0)]
    public partial interface ICscMainMenus
    {
        /// <summary>
        /// Empties the menu collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Clear();
        /// <summary>
        /// Adds an existing CscMainMenu object by interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscMainMenu pMainMenu);
        /// <summary>
        /// Removes the menu at the given integer index.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Remove([In] int Index);
    }

    [ComImport, TypeLibType((short) 0x10c0), Guid("A5FAD588-2A64-4DC1-9330-96B0F2FF9604")]
    public partial interface ICscMaskedAreas
    {
        /// <summary>
        /// Adds a masked area. The parameter is named pNewZone as declared.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscMaskedArea pNewZone);
        /// <summary>
        /// Removes the masked area at the given integer index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void Remove([In] int Index);
    }

    [ComImport, Guid("531700ED-0CAB-4CAF-A1E4-75D2630F0CF9"), TypeLibType((short) 0x10c0)]
    public partial interface ICscModelColumns
    {
        /// <summary>
        /// Removes the model column at the given integer index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void RemoveByIndex([In] int Index);
        /// <summary>
        /// DispIds jump from 2 to 5 here; only the listed numbers are bound.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscModelColumn pNewModelColumn);
        /// <summary>
        /// Moves a column between positions, given as the From and To indices.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        void Move([In] int From, [In] int To);
        /// <summary>
        /// Checks existence by an integer ID rather than by position, so the value is not an index.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ItemIDExists([In] int ID);
        /// <summary>
        /// Takes an old and a new GCID as two integers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        void SwapGCID([In] int OldGCID, [In] int NewGCID);
    }

    [TypeLibType((short) 0x10c0), Guid("2A4EE5BE-3014-40A9-B67F-FF062F5BBD06"), ComImport]
    public partial interface ICscMultiFieldScriptValidation : ICscValidationMethod
    {
        /// <summary>
        /// Returns the validation verdict as a bool, and an error description comes back through
        /// the out BSTR. Callers read ErrDescription after the call.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ValidateSingleField([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// Validates a set of items within a CscXDocument and reports the result the same way as
        /// ValidateSingleField.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        bool ValidateMultipleFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// Folder variant: takes a CscXFolder in place of the document and uses the same result and
        /// out-string contract.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        bool ValidateMultipleFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// The dummy10 through dummy20 members take no arguments and hold DispIds 10 to 20 in
        /// order. Removing or reordering them would shift the slots of AddRequiredFieldName and
        /// every member after it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10), TypeLibFunc((short) 0x40)]
        void dummy10();
        [DispId(11), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy11();
        [DispId(12), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy12();
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc((short) 0x40)]
        void dummy13();
        [TypeLibFunc((short) 0x40), DispId(14), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy14();
        [TypeLibFunc((short) 0x40), DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy15();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10), TypeLibFunc((short) 0x40)]
        void dummy16();
        [TypeLibFunc((short) 0x40), DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void dummy17();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x12), TypeLibFunc((short) 0x40)]
        void dummy18();
        [TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x13)]
        void dummy19();
        [TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)]
        void dummy20();
        /// <summary>
        /// Appends a required field name, passed as a BSTR.
        /// </summary>
        [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddRequiredFieldName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Removes a required field by its position.
        /// </summary>
        [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RemoveRequiredFieldByIndex([In] int Index);
        /// <summary>
        /// Removes a required field by name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        void RemoveRequiredFieldByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Reorders required fields from an old index to a new one.
        /// </summary>
        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void MoveRequiredField([In] int OldIndex, [In] int NewIndex);
        /// <summary>
        /// Replaces the name at FieldIndex with NewName.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x19)]
        void ChangeRequiredField([In] int FieldIndex, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        /// <summary>
        /// Checks whether a required field with the given name exists. The bool is marshaled as
        /// VARIANT_BOOL.
        /// </summary>
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool RequiredFieldExists([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    }
}
