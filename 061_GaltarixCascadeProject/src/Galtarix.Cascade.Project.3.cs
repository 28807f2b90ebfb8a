/*
 * Declares runtime-callable wrappers for a group of COM classes, plus three enumerations used with
 * them. Every class is marked ComImport and each member is extern InternalCall, so no managed
 * logic runs. Creating an instance activates the COM class registered under its GUID, and the
 * runtime forwards each call through the listed interfaces, passing strings as BSTRs and objects
 * as interface pointers. Several classes are collections offering ItemExists, ItemByName and
 * ItemByIndex, and they hand out the item class declared beside them. The formatter class also
 * names an event source interface through ComSourceInterfaces, whose string lists interface names
 * separated and ended by null characters.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("09EFAFA2-A3DA-4999-BFD1-A939007B6DCD"), ComSourceInterfaces("Galtarix.Cascade.Project._ICscScriptFormatterEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscScriptFormatterClass : ICscScriptFormatter, CscScriptFormatter, _ICscScriptFormatterEvents_Event
    {
        /// <summary>
        /// Returns a bool plus two BSTR out parameters. The runtime turns each returned BSTR into a
        /// managed string and frees the native copy, and a null BSTR arrives as null. Read
        /// ErrDescription and FormattedText together with the bool rather than alone.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// FormatField, FormatFolderField, FormatValItem and FormatTableCell each receive an object
        /// as an interface pointer rather than text. The only value handed back to managed code is
        /// the bool.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);
        /// <summary>
        /// Hidden members fill dispatch ids 9 through 20, where 0x10 to 0x13 are 16 to 19. FHidden
        /// asks type-library browsers not to show them, and each takes no arguments and returns
        /// nothing.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy9();
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy10();
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy11();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
        public virtual extern void dummy12();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy13();
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy14();
        [DispId(15), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy15();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x10), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy16();
        [DispId(0x11), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy17();
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy18();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x13), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy19();
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy20();
        /// <summary>
        /// Ids 0x3e5, 0x3e6 and 0x3e7 are 997, 998 and 999. Clone returns its result typed as
        /// ICscFieldFormatter. Casting it to another interface makes the runtime query the COM
        /// object, which throws InvalidCastException if that interface is not supported.
        /// </summary>
        [DispId(0x3e5), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscFieldFormatter Clone();
        /// <summary>
        /// pOther is marked In, so it is only passed to the COM object and nothing is marshaled
        /// back into the caller's reference.
        /// </summary>
        [DispId(0x3e6), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Copy([In, MarshalAs(UnmanagedType.Interface)] ICscFieldFormatter pOther);
        /// <summary>
        /// This Equals takes ICscFieldFormatter, so it is an overload beside Object.Equals(object),
        /// not an override. A call whose argument is statically typed as object binds to
        /// Object.Equals instead, and code comparing through Object.Equals does not reach this
        /// method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x3e7), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern bool Equals([In, MarshalAs(UnmanagedType.Interface)] ICscFieldFormatter pOther);
    }

    /// <summary>
    /// Every value is set explicitly, so declaration order does not matter: casting 0 gives Text, 1
    /// gives Double and 2 gives Date. Because Text is 0, default(CscScriptFormatterEventType) is
    /// Text.
    /// </summary>
    public enum CscScriptFormatterEventType
    {
        CscScriptEventTypeDate = 2,
        CscScriptEventTypeDouble = 1,
        CscScriptEventTypeText = 0,
        // Further names that callers use.
        _ScriptFormatterEventText = CscScriptEventTypeText,
        /// <summary>
        /// Each alias shares its value with a primary member, so they compare equal. Enum.ToString
        /// or Enum.GetName on a shared value may return either name, which matters wherever the
        /// name is shown or stored.
        /// </summary>
        _ScriptFormatterEventDouble = CscScriptEventTypeDouble,
        _ScriptFormatterEventDate = CscScriptEventTypeDate
    }

    /// <summary>
    /// Create returns a new CscScriptMaskedArea interface pointer from the COM object. Remove takes
    /// only an int, and managed code applies no range check. The index base and the handling of an
    /// out-of-range value are left to the native object.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("4A65B539-51A1-438D-B4A9-410ED8C269AE"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscScriptMaskedAreasClass : ICscScriptMaskedAreas, CscScriptMaskedAreas
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptMaskedArea Create();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void Remove([In] int Index);
    }

    /// <summary>
    /// Five names share two values. default of this enum is the Document value, 0.
    /// </summary>
    public enum CscScriptStructureMethodEventType
    {
        CscScriptStructureMethodEventTypeDocument = 0,
        CscScriptStructureMethodEventTypeFolder = 1,
        // Further names that callers use.
        ScriptSMEVENT_DOCUMENT = CscScriptStructureMethodEventTypeDocument,
        ScriptSMEVENT_FOLDER = CscScriptStructureMethodEventTypeFolder,
        /// <summary>
        /// Both ScriptSMEVENT_FOLDER and this name equal CscScriptStructureMethodEventTypeFolder,
        /// which is 1. A switch therefore cannot give them separate case labels, because the
        /// compiler rejects duplicate case values.
        /// </summary>
        cssmeDetermineNewFolderStructure = CscScriptStructureMethodEventTypeFolder
    }

    /// <summary>
    /// SpecialName marks the get_ methods as property accessors in metadata; each takes an argument
    /// that selects an item. ItemExists lets a caller test a name before asking for it. What
    /// ItemByName does with an unknown name, and which index comes first, are decided by the COM
    /// object.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("97FDB0E9-7A0D-4401-9187-6E24641776C7")]
    public class CscScriptValidationButtonsClass : ICscScriptValidationButtons, CscScriptValidationButtons
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        [SpecialName, DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationButton get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationButton get_ItemByIndex([In] int Index);
    }

    /// <summary>
    /// The colour arrives as three separate ints for R, G and B, passed on without any managed
    /// range check. The accepted range is whatever the COM object enforces.
    /// </summary>
    [ComImport, Guid("E4B7084E-A210-4C91-AC31-E5D0E82C3A77"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscScriptValidationCellClass : ICscScriptValidationCell, CscScriptValidationCell
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void SetBackColor(int R, int G, int B);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ResetBackColor();
    }

    /// <summary>
    /// Coordinates, sizes and the page index are plain ints forwarded unchanged. Their units and
    /// the page numbering base are not set on the managed side.
    /// </summary>
    [ComImport, Guid("09DCC310-8CEC-4F65-95EC-1BABAD94250B"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class CscScriptValidationDocViewerClass : ICscScriptValidationDocViewer, CscScriptValidationDocViewer
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void ZoomToRectangle(int x, int y, int Width, int Height);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ZoomIn();
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ZoomOut();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void DisplayPage(int PageIndex);
    }

    /// <summary>
    /// Three names map to 0, the document value, and two map to 1, the folder value.
    /// default(CscScriptValidationEventType) is therefore the document value.
    /// </summary>
    public enum CscScriptValidationEventType
    {
        CscScriptEventTypeDocument = 0,
        CscScriptEventTypeFolder = 1,
        // Further names that callers use.
        CscScriptValidationDocumentEvent = CscScriptEventTypeDocument,
        CscScriptValidationFolderEvent = CscScriptEventTypeFolder,
        /// <summary>
        /// Yet another alias for 0, so Enum.GetName(0) may return any one of three names.
        /// </summary>
        CscScriptEventDocument = CscScriptEventTypeDocument
    }

    /// <summary>
    /// Same member shape as CscScriptValidationLabelClass, with SetForeColor at DispId 5 and
    /// ResetForeColor at 6. The two are still distinct classes with different GUIDs, so an object
    /// of one does not cast to the other's class type.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("3E3F7221-5E4E-423B-B4FD-47261392648D")]
    public class CscScriptValidationFieldLabelClass : ICscScriptValidationFieldLabel, CscScriptValidationFieldLabel
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern void SetForeColor(int R, int G, int B);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ResetForeColor();
    }

    /// <summary>
    /// Keys its lookups by a parameter named FieldName, while the sibling collections use Name.
    /// Both are marshaled as BSTR.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("858BF708-1111-452D-8901-DCC38A51D87C"), ClassInterface(ClassInterfaceType.None)]
    public class CscScriptValidationFieldLabelsClass : ICscScriptValidationFieldLabels, CscScriptValidationFieldLabels
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string FieldName);
        [SpecialName, DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationFieldLabel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
        [DispId(4), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationFieldLabel get_ItemByIndex([In] int Index);
    }

    /// <summary>
    /// Hands out CscScriptValidationField objects by name or by index, following the same
    /// collection pattern as the other validation collections.
    /// </summary>
    [ComImport, Guid("2114A8C3-CE46-4AE1-A4B3-44E297786795"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class CscScriptValidationFieldsClass : ICscScriptValidationFields, CscScriptValidationFields
    {
        [DispId(2), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationField get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(4), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationField get_ItemByIndex([In] int Index);
    }

    /// <summary>
    /// Expand and Collapse take no arguments and return nothing, so a caller cannot tell from the
    /// call itself whether the group's state changed.
    /// </summary>
    [ComImport, Guid("4D03B4DF-FCC8-4CFA-B488-64104BA8DC82"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class CscScriptValidationGroupClass : ICscScriptValidationGroup, CscScriptValidationGroup
    {
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Expand();
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Collapse();
    }

    /// <summary>
    /// Hands out CscScriptValidationGroup objects, whose Expand and Collapse calls are declared
    /// just above.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("528CCF4F-4A7F-47C8-9459-29AC56AF5E5B"), ClassInterface(ClassInterfaceType.None)]
    public class CscScriptValidationGroupsClass : ICscScriptValidationGroups, CscScriptValidationGroups
    {
        [SpecialName, DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationGroup get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationGroup get_ItemByIndex([In] int Index);
    }

    /// <summary>
    /// Colour components are passed through unchecked, as with the field label class.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("7372E341-D51B-495F-BEE8-C9A14A23F8FB")]
    public class CscScriptValidationLabelClass : ICscScriptValidationLabel, CscScriptValidationLabel
    {
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetForeColor(int R, int G, int B);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ResetForeColor();
    }

    /// <summary>
    /// Hands out CscScriptValidationLabel objects, each offering the SetForeColor and
    /// ResetForeColor calls declared above.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("877DA57D-724D-48C8-9979-2047C854856C"), ClassInterface(ClassInterfaceType.None)]
    public class CscScriptValidationLabelsClass : ICscScriptValidationLabels, CscScriptValidationLabels
    {
        [DispId(2), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        [SpecialName, DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationLabel get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationLabel get_ItemByIndex([In] int Index);
    }

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("D2C99C41-E03F-436B-81FB-DA7936FE24B6"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscScriptValidationMiniViewerClass : ICscScriptValidationMiniViewer, CscScriptValidationMiniViewer
    {
        /// <summary>
        /// Refresh takes no arguments. Any change it applies happens inside the COM object and is
        /// not returned to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void Refresh();
    }

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("D92E200F-1F88-4F15-930B-9D1A80828FD0"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscScriptValidationMiniViewersClass : ICscScriptValidationMiniViewers, CscScriptValidationMiniViewers
    {
        /// <summary>
        /// The In attribute here is already the default direction for a string passed by value, so
        /// this behaves exactly like the other ItemExists methods.
        /// </summary>
        [SpecialName, DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationMiniViewer get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationMiniViewer get_ItemByIndex([In] int Index);
    }

    [ComImport, Guid("93831DD8-AFDE-469B-9668-274DABD39C31"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class CscScriptValidationTabClass : ICscScriptValidationTab, CscScriptValidationTab
    {
        /// <summary>
        /// Activate at DispId 11 is the only member declared on this class. Any other tab members
        /// would be reached through the listed interfaces.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Activate();
    }

    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("C02A4AA2-E730-4A26-83B1-31362AACA55A")]
    public class CscScriptValidationTablesClass : ICscScriptValidationTables, CscScriptValidationTables
    {
        /// <summary>
        /// The parameter is named Key here, while ItemByName uses Name. Both are BSTRs, and how
        /// they relate is decided by the COM object.
        /// </summary>
        [DispId(2), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Key);
        [SpecialName, DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationTable get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationTable get_ItemByIndex([In] int Index);
    }
}
