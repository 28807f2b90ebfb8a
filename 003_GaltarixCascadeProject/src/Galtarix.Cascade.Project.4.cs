/*
 * Declares managed views of COM interfaces for named collections (sub-field definitions,
 * sub-menus, table models, validation buttons, fields and labels, user statistics), plus text
 * highlighting and combo string lists. Each member is an InternalCall stub, so no managed logic
 * runs here and the runtime forwards every call to the underlying COM object. On the way it
 * marshals strings as BSTRs, objects as interface pointers or VARIANTs, and arrays as SAFEARRAYs.
 * The DispId on each member is the dispatch identifier used for late-bound calls, so it has to
 * match what the COM object exposes.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Holds CscSubFieldDef items that can be reached either by integer index or by name.
    /// get_ItemName and get_ItemIndex convert between the two keys, and ItemExists lets a caller
    /// test a name before calling get_ItemByName or RemoveByName. No InterfaceType attribute is
    /// given, so the interface is treated as dual and early-bound calls use vtable slots in
    /// declaration order. Reordering its members would therefore send calls to the wrong slots.
    /// </summary>
    [ComImport, TypeLibType((short) 0x10c0), Guid("0EAD8E82-A2A7-4007-AFD3-DB7EA5B3A1CA")]
    public interface ICscSubFieldDefs
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSubFieldDef get_ItemByIndex([In] int Index);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSubFieldDef get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscSubFieldDef NewSubField);
        /// <summary>
        /// Struct marshaling passes the object as a VARIANT, so this one entry point accepts
        /// whatever boxed key the caller supplies. RemoveByIndex and RemoveByName take a key that
        /// is already typed.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        void RemoveByIndex([In] int Index);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        /// <summary>
        /// The bool return uses the COM interop default, a VARIANT_BOOL, which is converted back to
        /// a managed bool.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ItemName([In] int Index);
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        int get_ItemIndex([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    [TypeLibType((short) 0x10c0), ComImport, Guid("88652F82-0BC1-4BE5-84A3-B9B263BB32DD")]
    public partial interface ICscSubMenu
    {
        /// <summary>
        /// The CscLocalizations argument crosses as an interface pointer under DispId 4.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void SetCaptionLocalizations([In, MarshalAs(UnmanagedType.Interface)] CscLocalizations pVal);
    }

    [ComImport, Guid("07D2B294-B6AA-4C78-B08A-D32DBD79A752"), TypeLibType((short) 0x10c0)]
    public partial interface ICscSubMenus
    {
        /// <summary>
        /// Lookup here is by string key, while Remove takes an integer position. A caller that
        /// knows only the key must work out the position some other way before removing an entry.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscSubMenu get_ItemByKey([In, MarshalAs(UnmanagedType.BStr)] string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscSubMenu pSubMenu);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Remove([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void Clear();
    }

    [ComImport, TypeLibType((short) 0x10c0), Guid("189F1C1A-3AD7-417F-B3C4-41AC63249293")]
    public partial interface ICscTableModels
    {
        /// <summary>
        /// Offers the same index and name access as the sub-field collection, and adds Move for
        /// reordering entries. The interface has no get_ItemIndex, so the only way shown to turn a
        /// name into an index is to compare get_ItemName results.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscTableModel get_ItemByIndex([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscTableModel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The Index argument is marshaled as a VARIANT, as in the sub-field collection, which lets
        /// a single call carry either kind of key.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In, MarshalAs(UnmanagedType.Struct)] object Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        void RemoveByIndex([In] int Index);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        void Rename([In, MarshalAs(UnmanagedType.BStr)] string OldName, [In, MarshalAs(UnmanagedType.BStr)] string NewName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ItemName([In] int Index);
        [DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscTableModel pNewTableModel);
        /// <summary>
        /// From and To are both plain ints that pass by value.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        void Move([In] int From, [In] int To);
    }

    [ComImport, Guid("04395D55-019C-4FB8-8DE4-67F54DB0F217"), TypeLibType((short) 0x10c0)]
    public partial interface ICscTextHighlighting : ICscRepresentation
    {
        /// <summary>
        /// Extends ICscRepresentation, so an instance also carries that interface's members.
        /// </summary>
        [DispId(110), MethodImpl(MethodImplOptions.InternalCall)]
        void ClearItems();
        /// <summary>
        /// Offset, Length, Relevance and ClassID have no In attribute, which makes no difference
        /// for ints passed by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(111)]
        void AddHighlightItem(int Offset, int Length, int Relevance, int ClassID);
        [DispId(113), MethodImpl(MethodImplOptions.InternalCall)]
        int get_ItemLength([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(114)]
        int get_ItemRelevance([In] int Index);
        /// <summary>
        /// 0x73 is 115, which continues the 113 and 114 of the two getters above. All three read a
        /// value of one highlight item, selected by index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x73)]
        int get_ItemClassId([In] int Index);
    }

    /// <summary>
    /// Every property repeats its DispId on the property itself and on both accessors, so a
    /// late-bound get and put resolve to the same dispatch id.
    /// </summary>
    [Guid("AC1AC3A1-65A9-5100-93A3-B488B12E3881"), ComImport, TypeLibType((short) 0x10c0)]
    public interface ICscUsrStatistic
    {
        [DispId(1)]
        string UserName
        {
            [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// This DateTime is BSTR text, not System.DateTime, so callers must format and parse the
        /// value themselves.
        /// </summary>
        [DispId(2)]
        string DateTime
        {
            [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
            [param: MarshalAs(UnmanagedType.BStr), In]
            set;
        }
        /// <summary>
        /// TimeSpan and Keystrokes are plain ints and need no marshaling conversion.
        /// </summary>
        [DispId(3)]
        int TimeSpan
        {
            [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }
        [DispId(4)]
        int Keystrokes
        {
            [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }
        /// <summary>
        /// No MarshalAs is given here, so CscXDocModuleStatistic uses its default interop
        /// marshaling in both directions.
        /// </summary>
        [DispId(5)]
        CscXDocModuleStatistic Module
        {
            [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }
        /// <summary>
        /// Takes a CscXDocModuleStatistic with the same default marshaling as the Module property.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        void Reset([In] CscXDocModuleStatistic newVal);
    }

    [Guid("52F513E7-2766-4CCF-A79E-C85BCBC98A84"), TypeLibType((short) 0x10c0), ComImport]
    public interface ICscUsrStatistics
    {
        /// <summary>
        /// Count is read-only. Index values for Item and Update must be found through it.
        /// </summary>
        [DispId(1)]
        int Count
        {
            [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
            get;
        }
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscUsrStatistic Item([In] int Index);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] ICscUsrStatistic pVal);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Update([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] ICscUsrStatistic pVal);
    }

    [Guid("108B9D77-C07E-4C9A-BAAC-D371554C034D"), TypeLibType((short) 0x10c0), ComImport]
    public partial interface ICscValidationButton
    {
        /// <summary>
        /// The two strings cross as BSTRs and bIQVal uses the default VARIANT_BOOL marshaling.
        /// GetMapping returns the same three values for a given position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
        void AddMapping([In, MarshalAs(UnmanagedType.BStr)] string ssource, [MarshalAs(UnmanagedType.BStr), In] string sdestination, [In] bool bIQVal);
        /// <summary>
        /// Fills three out parameters instead of returning one object. MappingCount gives the
        /// number of positions a caller can pass as pos.
        /// </summary>
        [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall)]
        void GetMapping([In] int pos, [MarshalAs(UnmanagedType.BStr)] out string ssource, [MarshalAs(UnmanagedType.BStr)] out string sdestination, out bool bIQVal);
        [DispId(0x16), MethodImpl(MethodImplOptions.InternalCall)]
        void DeleteMapping([In] int pos);
        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall)]
        int MappingCount();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x18)]
        void ClearMappings();
    }

    [Guid("B43730D9-603F-45F8-BCAA-E1A70550E876"), TypeLibType((short) 0x10c0), ComImport]
    public partial interface ICscValidationButtons
    {
        /// <summary>
        /// Buttons are added as CscValidationButton interface pointers. They can be retrieved by
        /// tab index or by name, but are removed only by integer position.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationButton pNewButton);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Remove([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationButton get_ItemByTabIndex(int Index);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationButton get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    [Guid("1B2BDE51-F139-4265-87A5-8B18535E2A47"), TypeLibType((short) 0x10c0), ComImport]
    public partial interface ICscValidationComboSettings
    {
        /// <summary>
        /// The string array is marshaled from a SAFEARRAY of BSTRs, the COM interop default for
        /// arrays.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        string[] GetStrings();
        /// <summary>
        /// Passing by ref lets the callee replace the caller's array reference as well as read it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void SetStrings([In] ref string[] ppStrings);
    }

    [Guid("C4D684E8-BA9B-405F-BEC8-2AA34A3EADAC"), TypeLibType((short) 0x10c0), ComImport]
    public partial interface ICscValidationField
    {
        /// <summary>
        /// Uses the same SAFEARRAY marshaling as the combo-settings string list, under DispIds 15
        /// and 0x10, which is 16.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        string[] GetComboStrings();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        void SetComboStrings([In] ref string[] ppStrings);
    }

    [Guid("010FA31F-C04A-4A7F-B39F-78577B4BC6A3"), ComImport, TypeLibType((short) 0x10c0)]
    public partial interface ICscValidationFieldLabels
    {
        /// <summary>
        /// Labels are added as interface pointers, fetched by name and removed by integer position.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationFieldLabel pNewFieldLabel);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationFieldLabel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Exists is a method that takes a name, not a property. Its result uses VARIANT_BOOL
        /// marshaling.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    [Guid("656862B9-E3AE-4903-AB58-3D6D22BE2091"), TypeLibType((short) 0x10c0), ComImport]
    public partial interface ICscValidationFields
    {
        /// <summary>
        /// Fields are added as interface pointers and removed by integer position.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscValidationField pNewField);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Remove([In] int Index);
        /// <summary>
        /// The Index parameter has no In attribute, which matches the default in-only behavior for
        /// value types.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscValidationField get_ItemByTabIndex(int Index);
        /// <summary>
        /// Lets a caller check a field name as a BSTR without fetching the field.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }
}
