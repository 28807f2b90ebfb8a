/*
 * Declares managed views of COM dual interfaces that script code uses to format field values and
 * to drive a validation screen. The screen parts are buttons, fields, labels, groups, tables and
 * mini viewers, and single elements can have their colors, expansion or zoom changed. Each
 * interface is ComImport, so early-bound calls go through the native object's vtable in
 * declaration order, while DispIds serve late-bound callers. Most collections share one shape: an
 * existence check by name, then lookup by name or by index. Member order and DispIds must stay as
 * declared, since both identify native slots.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComImport]
    [Guid("DC41EABE-5936-4E20-95AF-911399DA53BF")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscScriptFormatter : ICscFieldFormatter
    {
        /// <summary>
        /// Takes raw text and returns the result through two out BSTRs. PreserveSig is absent, so
        /// the bool is the native retval and a failing HRESULT surfaces as a COMException rather
        /// than as false.
        /// </summary>
        [DispId(4)]
        bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// Unlike FormatFieldText there are no out strings. The coclass argument is marshaled as an
        /// interface pointer and only a bool comes back.
        /// </summary>
        [DispId(5)]
        bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

        [DispId(6)]
        bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);

        /// <summary>
        /// The parameter is typed by interface rather than coclass, unlike the field, folder-field
        /// and table-cell overloads around it.
        /// </summary>
        [DispId(7)]
        bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);

        [DispId(8)]
        bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);

        /// <summary>
        /// dummy9 through dummy20 keep vtable slots and DispIds 9 to 20 occupied so Clone, Copy and
        /// Equals land where the native object expects them. Removing or reordering any of them
        /// moves every later early-bound call onto the wrong native method.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(9)]
        void dummy9();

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

        /// <summary>
        /// The copy comes back typed as the base formatter interface, so reaching the script
        /// members again needs a cast.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(997)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscFieldFormatter Clone();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(998)]
        void Copy([In] [MarshalAs(UnmanagedType.Interface)] ICscFieldFormatter pOther);

        /// <summary>
        /// This overloads object.Equals because it takes an ICscFieldFormatter, and does not
        /// override it. C# callers get this version only when the argument is statically typed as
        /// the formatter interface.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(999)]
        bool Equals([In] [MarshalAs(UnmanagedType.Interface)] ICscFieldFormatter pOther);
    }

    /// <summary>
    /// Masked areas can only be created and removed through these two calls. Unlike the validation
    /// collections, no lookup or existence check is declared.
    /// </summary>
    [ComImport]
    [Guid("5E5045BF-5843-4404-AC12-1867FBC7F9B8")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptMaskedAreas
    {
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptMaskedArea Create();

        /// <summary>
        /// Removes the entry at the given position, with the index passed by value.
        /// </summary>
        [DispId(3)]
        void Remove([In] int Index);
    }

    /// <summary>
    /// The get_ prefix is the COM property-getter convention, but these are declared as plain
    /// methods, so C# code calls get_ItemExists(name) directly.
    /// </summary>
    [ComImport]
    [Guid("9BC0623A-0CDD-4A8C-A2A6-F4222B3DC079")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationButtons
    {
        /// <summary>
        /// Checking this first lets a caller avoid depending on how get_ItemByName reacts to a name
        /// the collection lacks.
        /// </summary>
        [DispId(2)]
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationButton get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationButton get_ItemByIndex([In] int Index);
    }

    [ComImport]
    [Guid("8FC5441E-ABDF-4DD1-B6A7-3DEC0E08CD32")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationCell
    {
        /// <summary>
        /// The color goes across as three separate int components rather than one packed value.
        /// ResetBackColor removes the override.
        /// </summary>
        [DispId(1)]
        void SetBackColor(int R, int G, int B);

        [DispId(2)]
        void ResetBackColor();
    }

    /// <summary>
    /// The viewer is driven only by commands, since no properties are declared for reading the
    /// current zoom or page.
    /// </summary>
    [ComImport]
    [Guid("F65B4EBC-2333-4E1A-8DDF-72CCBDDBA2E8")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationDocViewer
    {
        /// <summary>
        /// The rectangle is given as x, y, width, height, so a caller holding two corners must
        /// convert first.
        /// </summary>
        [DispId(1)]
        void ZoomToRectangle(int x, int y, int Width, int Height);

        [DispId(2)]
        void ZoomIn();

        [DispId(3)]
        void ZoomOut();

        /// <summary>
        /// Selects the page by integer index.
        /// </summary>
        [DispId(4)]
        void DisplayPage(int PageIndex);
    }

    [ComImport]
    [Guid("55273ED4-2354-4AA2-9818-F4B023664E9D")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationFieldLabel
    {
        /// <summary>
        /// This has the same DispIds and signatures as ICscScriptValidationLabel but its own GUID,
        /// so one cannot stand in for the other.
        /// </summary>
        [DispId(5)]
        void SetForeColor(int R, int G, int B);

        [DispId(6)]
        void ResetForeColor();
    }

    [ComImport]
    [Guid("31BBD5B2-8522-4A9A-802D-D22B73B3EA86")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationFieldLabels
    {
        /// <summary>
        /// Entries are keyed by field name rather than by label name.
        /// </summary>
        [DispId(2)]
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string FieldName);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationFieldLabel get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string FieldName);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationFieldLabel get_ItemByIndex([In] int Index);
    }

    [ComImport]
    [Guid("AE31318D-9D37-4C80-BBC5-2EED9E3EAEDA")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationFields
    {
        [DispId(2)]
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationField get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationField get_ItemByIndex([In] int Index);
    }

    /// <summary>
    /// Expand and Collapse are separate calls, so a toggle must track the current state itself.
    /// </summary>
    [ComImport]
    [Guid("3C7214A6-A90C-4EEF-87D4-5C2406935C9F")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationGroup
    {
        [DispId(6)]
        void Expand();

        [DispId(7)]
        void Collapse();
    }

    [ComImport]
    [Guid("D207C9E1-733A-4588-B873-60C4061A8E59")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationGroups
    {
        [DispId(2)]
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationGroup get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationGroup get_ItemByIndex([In] int Index);
    }

    /// <summary>
    /// SetForeColor and ResetForeColor use DispIds 5 and 6 here, the same as on the field-label
    /// interface.
    /// </summary>
    [ComImport]
    [Guid("10FB50B0-0697-49E0-BF05-D8343A905E1F")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationLabel
    {
        [DispId(5)]
        void SetForeColor(int R, int G, int B);

        [DispId(6)]
        void ResetForeColor();
    }

    [ComImport]
    [Guid("D1FA8B57-F9DC-45FC-AE87-24DAE97824F0")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationLabels
    {
        [DispId(2)]
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationLabel get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationLabel get_ItemByIndex([In] int Index);
    }

    /// <summary>
    /// The only declared operation is a refresh of the mini viewer's display.
    /// </summary>
    [ComImport]
    [Guid("4D273376-1F03-488B-A355-F5BACE9B00BB")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationMiniViewer
    {
        [DispId(4)]
        void Refresh();
    }

    [ComImport]
    [Guid("D7B6C4C3-D230-4C56-987D-35529893E7E9")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationMiniViewers
    {
        /// <summary>
        /// [In] on a by-value string is already the default, so this behaves like the sibling
        /// collections that omit it.
        /// </summary>
        [DispId(2)]
        bool get_ItemExists([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationMiniViewer get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationMiniViewer get_ItemByIndex([In] int Index);
    }

    [ComImport]
    [Guid("632051C0-ACFB-4C0D-9492-6463E2A8E631")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationTab
    {
        /// <summary>
        /// Activate is the only member and carries DispId 11.
        /// </summary>
        [DispId(11)]
        void Activate();
    }

    [ComImport]
    [Guid("A065A4B1-7BF7-4CDF-8D94-A295CDF5AC43")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptValidationTables
    {
        /// <summary>
        /// The parameter is named Key here, while the sibling lookups use Name. Positional callers
        /// are unaffected.
        /// </summary>
        [DispId(2)]
        bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Key);

        [DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationTable get_ItemByName([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Tables are reached by index as in the other collections, and each returns a
        /// CscScriptValidationTable coclass marshaled as an interface pointer.
        /// </summary>
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscScriptValidationTable get_ItemByIndex([In] int Index);
    }
}
