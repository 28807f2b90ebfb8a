#pragma warning disable 1591

namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// The casts pass raw shorts to the attributes: 4096 is TypeLibTypeFlags.FDispatchable and 2 is
    /// ComInterfaceType.InterfaceIsIDispatch, so callers bind late through IDispatch and reach
    /// members by DispId rather than by vtable slot. Because of ComImport the type's identity is
    /// the GUID, so the GUID must match the one the COM side uses or binding fails.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(((System.Int16)(4096)))]
    [System.Runtime.InteropServices.Guid("1CB23916-4170-471B-A4D6-B92997428435")]
    [System.Runtime.InteropServices.InterfaceType(((System.Int16)(2)))]
    [System.Runtime.InteropServices.ComImport()]
    public interface _ICscValidationFormEvents
    {

        /// <summary>
        /// Carries no arguments and returns nothing, so a receiver learns only that the call
        /// happened and must use other members for any detail; its shape matches the parameterless
        /// OnDocumentReclassified delegate.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnDocumentReclassified();

        /// <summary>
        /// Shows the getter convention used throughout: the int goes in by reference, the receiver
        /// overwrites it, and the caller reads it after return. If the receiver never writes it,
        /// the caller gets back exactly the value it passed in.
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFormGetActiveTabIndex(ref int ActiveTabIndex);

        /// <summary>
        /// MarshalAs BStr on a ref string marshals in both directions: the caller's string goes in
        /// as a BSTR, and any replacement the receiver assigns comes back as a new BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispId(3)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFormGetClassName([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string ClassName);

        /// <summary>
        /// Tabs are addressed by a plain int with no bounds declared in the interface; what an
        /// out-of-range Index does depends entirely on the receiver.
        /// </summary>
        [System.Runtime.InteropServices.DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTabActivate(int Index);

        /// <summary>
        /// Pairs with ScriptTabGetText (DispId 6); both address the tab by the same Index, so text
        /// written here for Index 2 is what a later get for Index 2 asks about.
        /// </summary>
        [System.Runtime.InteropServices.DispId(5)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTabSetText(int Index, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text);

        /// <summary>
        /// Same in/out BSTR pattern as ScriptFormGetClassName, but keyed by tab Index, so one call
        /// answers for one tab.
        /// </summary>
        [System.Runtime.InteropServices.DispId(6)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTabGetText(int Index, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pText);

        /// <summary>
        /// Answers for one given tab with a bool, whereas ScriptFormGetActiveTabIndex (DispId 2)
        /// returns a single index; probing each Index here yields the same information one tab at a
        /// time.
        /// </summary>
        [System.Runtime.InteropServices.DispId(7)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTabGetActive(int Index, ref bool pbActive);

        /// <summary>
        /// Setter half of an enabled pair; the state goes by value, and ScriptTabGetEnabled (DispId
        /// 9) reads it back through a ref bool for the same Index.
        /// </summary>
        [System.Runtime.InteropServices.DispId(8)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTabSetEnabled(int Index, bool bEnabled);

        /// <summary>
        /// Getter half of the enabled pair; the receiver writes pbEnabled and the caller sees the
        /// new value after return.
        /// </summary>
        [System.Runtime.InteropServices.DispId(9)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTabGetEnabled(int Index, ref bool pbEnabled);

        /// <summary>
        /// Setter half of a visible pair with ScriptTabGetVisible (DispId 11); visibility and
        /// enabled state are separate calls and separate flags.
        /// </summary>
        [System.Runtime.InteropServices.DispId(10)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTabSetVisible(int Index, bool bVisible);

        /// <summary>
        /// Getter for the visible flag of the tab at Index, filled in through the ref bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(11)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTabGetVisible(int Index, ref bool pbVisible);

        /// <summary>
        /// Takes a page position as a plain int; ScriptDocViewerGetActivePageIndex (DispId 22)
        /// reports the current one through a ref int using the same numbering.
        /// </summary>
        [System.Runtime.InteropServices.DispId(12)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerDisplayPage(int PageIndex);

        /// <summary>
        /// Carries no step size, so how far one call zooms is decided by the receiver; ZoomOut
        /// (DispId 14) is its argument-free counterpart.
        /// </summary>
        [System.Runtime.InteropServices.DispId(13)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerZoomIn();

        [System.Runtime.InteropServices.DispId(14)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerZoomOut();

        /// <summary>
        /// The rectangle travels as origin plus size, not two corners: a region from (100, 200) to
        /// (400, 500) is passed as x 100, y 200, w 300, h 300. Units are not stated in the
        /// interface.
        /// </summary>
        [System.Runtime.InteropServices.DispId(15)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerZoomToRectangle(int x, int y, int w, int h);

        /// <summary>
        /// The zoom value is a double, so fractional factors cross unchanged; the caller's seeded
        /// value comes back if the receiver does not write it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(16)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerGetZoomValue(ref double ZoomValue);

        /// <summary>
        /// By-value counterpart of the getter above; the same double range applies in both
        /// directions.
        /// </summary>
        [System.Runtime.InteropServices.DispId(17)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerSetZoomValue(double ZoomValue);

        /// <summary>
        /// The zoom mode crosses as a plain int rather than an enum type, so any int value can be
        /// passed and nothing here restricts it to defined modes.
        /// </summary>
        [System.Runtime.InteropServices.DispId(18)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerGetZoomMode(ref int eCscZoomMode);

        /// <summary>
        /// Setter for the same int-coded mode; getter and setter must agree on the numbering, since
        /// the interface gives no enum to keep them aligned.
        /// </summary>
        [System.Runtime.InteropServices.DispId(19)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerSetZoomMode(int eCscZoomMode);

        /// <summary>
        /// Offsets are read-only through this interface: there is an X getter and a Y getter but no
        /// matching setters.
        /// </summary>
        [System.Runtime.InteropServices.DispId(20)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerGetXOffSet(ref int XOffSet);

        /// <summary>
        /// Same ref-int pattern as the X offset; the two are separate calls, so reading both means
        /// two round trips.
        /// </summary>
        [System.Runtime.InteropServices.DispId(21)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerGetYOffSet(ref int YOffSet);

        /// <summary>
        /// Reports the page position in the numbering ScriptDocViewerDisplayPage (DispId 12)
        /// accepts, so feeding the result straight back displays the same page.
        /// </summary>
        [System.Runtime.InteropServices.DispId(22)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptDocViewerGetActivePageIndex(ref int PageIndex);

        /// <summary>
        /// From here on, members address controls by a name string rather than an index; the name
        /// goes in as a BSTR, and resolving it, including an unknown name, is left to the receiver.
        /// </summary>
        [System.Runtime.InteropServices.DispId(23)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldGetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbVisible);

        /// <summary>
        /// Setter half of the field visible pair; it uses the same FieldName key as
        /// ScriptFieldGetVisible.
        /// </summary>
        [System.Runtime.InteropServices.DispId(24)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldSetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool bVisible);

        /// <summary>
        /// Field enabled state is read through a ref bool, independent of the field's visible
        /// state.
        /// </summary>
        [System.Runtime.InteropServices.DispId(25)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldGetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbEnabled);

        /// <summary>
        /// Setter half of the field enabled pair, taking the flag by value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(26)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldSetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool bEnabled);

        /// <summary>
        /// Mini viewers are looked up by FieldName as well, so a field name selects both the field
        /// and its mini viewer through different members.
        /// </summary>
        [System.Runtime.InteropServices.DispId(27)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptMiniViewerGetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbVisible);

        /// <summary>
        /// Mini viewer visibility is set separately from the field's own visibility (DispId 24),
        /// even though both use the same key.
        /// </summary>
        [System.Runtime.InteropServices.DispId(28)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptMiniViewerSetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool bVisible);

        /// <summary>
        /// Getter for mini viewer enabled state, answered through the ref bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(29)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptMiniViewerGetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbEnabled);

        /// <summary>
        /// Setter half of the mini viewer enabled pair.
        /// </summary>
        [System.Runtime.InteropServices.DispId(30)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptMiniViewerSetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool bEnabled);

        /// <summary>
        /// Colour goes as three separate ints, so pure red is 255, 0, 0; the interface neither
        /// packs nor clamps them, and any range limit belongs to the receiver.
        /// </summary>
        [System.Runtime.InteropServices.DispId(31)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptLabelSetForeColor([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, int R, int G, int B);

        /// <summary>
        /// Takes only the name, with no colour, so it undoes a prior ScriptLabelSetForeColor rather
        /// than choosing a new colour.
        /// </summary>
        [System.Runtime.InteropServices.DispId(32)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptLabelResetForeColor([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Labels follow the same get/set visible and enabled pattern as fields, keyed by Name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(33)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptLabelGetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, ref bool pbVisible);

        [System.Runtime.InteropServices.DispId(34)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptLabelSetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, bool bVisible);

        /// <summary>
        /// Getter for a label's enabled flag through the ref bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(35)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptLabelGetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, ref bool pbEnabled);

        [System.Runtime.InteropServices.DispId(36)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptLabelSetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, bool bEnabled);

        /// <summary>
        /// Two BSTR parameters: Name only goes in, while pText goes in and comes back with whatever
        /// text the receiver assigns.
        /// </summary>
        [System.Runtime.InteropServices.DispId(37)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptLabelGetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pText);

        /// <summary>
        /// By-value counterpart of ScriptLabelGetText; both strings travel only from caller to
        /// receiver.
        /// </summary>
        [System.Runtime.InteropServices.DispId(38)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptLabelSetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text);

        /// <summary>
        /// Matches the ScriptButtonGetVisible delegate: Name is marked In, and the bool is In and
        /// Out.
        /// </summary>
        [System.Runtime.InteropServices.DispId(39)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptButtonGetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, ref bool pbVisible);

        [System.Runtime.InteropServices.DispId(40)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptButtonSetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, bool bVisible);

        /// <summary>
        /// Matches the ScriptButtonGetEnabled delegate, with the same In name and In/Out bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(41)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptButtonGetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, ref bool pbEnabled);

        /// <summary>
        /// Matches the ScriptButtonSetEnabled delegate, where both arguments are In only.
        /// </summary>
        [System.Runtime.InteropServices.DispId(42)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptButtonSetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, bool bEnabled);

        /// <summary>
        /// Button text setter; note the declaration order differs from labels, with Set at DispId
        /// 43 before Get at 44.
        /// </summary>
        [System.Runtime.InteropServices.DispId(43)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptButtonSetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text);

        /// <summary>
        /// Matches the ScriptButtonGetText delegate, whose pText is marked In and Out for the BSTR
        /// round trip.
        /// </summary>
        [System.Runtime.InteropServices.DispId(44)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptButtonGetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pText);

        /// <summary>
        /// Expand and ScriptGroupCollapse (DispId 46) take only the group name;
        /// ScriptGroupGetExpanded (DispId 53) reads the resulting state.
        /// </summary>
        [System.Runtime.InteropServices.DispId(45)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptGroupExpand([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);

        [System.Runtime.InteropServices.DispId(46)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptGroupCollapse([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);

        /// <summary>
        /// Groups add expand state on top of the usual visible, enabled and text members.
        /// </summary>
        [System.Runtime.InteropServices.DispId(47)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptGroupGetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, ref bool pbVisible);

        [System.Runtime.InteropServices.DispId(48)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptGroupSetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, bool bVisible);

        [System.Runtime.InteropServices.DispId(49)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptGroupGetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, ref bool pbEnabled);

        [System.Runtime.InteropServices.DispId(50)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptGroupSetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, bool bEnabled);

        /// <summary>
        /// Group text setter; ScriptGroupGetText (DispId 52) reads it back by the same Name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(51)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptGroupSetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text);

        [System.Runtime.InteropServices.DispId(52)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptGroupGetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pText);

        /// <summary>
        /// Returns expand state through a ref bool, reflecting ScriptGroupExpand and
        /// ScriptGroupCollapse calls.
        /// </summary>
        [System.Runtime.InteropServices.DispId(53)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptGroupGetExpanded([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, ref bool pbExpanded);

        /// <summary>
        /// Tables are keyed by FieldName here, while the table text members at DispIds 75 and 76
        /// name the same kind of parameter Name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(54)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableGetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbVisible);

        [System.Runtime.InteropServices.DispId(55)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableSetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool bVisible);

        [System.Runtime.InteropServices.DispId(56)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableGetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbEnabled);

        [System.Runtime.InteropServices.DispId(57)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableSetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool bEnabled);

        /// <summary>
        /// Reports a single row index through the ref int; see ScriptTableCellGetActiveInfo for row
        /// and column together.
        /// </summary>
        [System.Runtime.InteropServices.DispId(58)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableGetActiveRowIndex([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref int ActiveRowIndex);

        /// <summary>
        /// Six arguments: table name, row and column to pick the cell, then R, G, B; for example
        /// row 0, column 2, 0, 255, 0 colours that one cell green.
        /// </summary>
        [System.Runtime.InteropServices.DispId(59)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableCellSetBackColor([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, int RowIndex, int ColumnIndex, int R, int G, int B);

        /// <summary>
        /// Drops the colour arguments and keeps only the cell address, so it reverses a prior
        /// back-colour set for that cell.
        /// </summary>
        [System.Runtime.InteropServices.DispId(60)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableCellResetBackColor([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, int RowIndex, int ColumnIndex);

        /// <summary>
        /// Asks about one row at a time; the answer comes back through pbSelected.
        /// </summary>
        [System.Runtime.InteropServices.DispId(61)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableRowGetSelected([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, int RowIndex, ref bool pbSelected);

        /// <summary>
        /// The bSelected flag goes in by value and picks which rows are counted, while RowCount
        /// comes back by reference, so one member serves two counts.
        /// </summary>
        [System.Runtime.InteropServices.DispId(62)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableRowGetCount([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool bSelected, ref int RowCount);

        /// <summary>
        /// Cell count is asked per RowIndex, so rows are not assumed to share one column count.
        /// </summary>
        [System.Runtime.InteropServices.DispId(63)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableRowGetCellCount([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, int RowIndex, ref int CellCount);

        /// <summary>
        /// Returns two values in one call through two ref ints, so the row and column read together
        /// come from the same moment.
        /// </summary>
        [System.Runtime.InteropServices.DispId(64)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableCellGetActiveInfo([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref int RowIndex, ref int ColumnIndex);

        /// <summary>
        /// Takes no control name, only the ref string to fill, so it answers for the form's panel
        /// as a whole.
        /// </summary>
        [System.Runtime.InteropServices.DispId(65)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptPanelGetFolderClassName([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string FolderClassName);

        /// <summary>
        /// Getter for a field's autocomplete flag, filled through the ref bool.
        /// </summary>
        [System.Runtime.InteropServices.DispId(66)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldGetAutoComplete([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbAutoComplete);

        /// <summary>
        /// Although named pbAutoComplete, this argument is by value, so nothing comes back to the
        /// caller.
        /// </summary>
        [System.Runtime.InteropServices.DispId(67)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldSetAutoComplete([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool pbAutoComplete);

        [System.Runtime.InteropServices.DispId(68)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldGetAutoCompleteIgnoreCase([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbIgnoreCase);

        /// <summary>
        /// Also by value despite its pb prefix; only the getter at DispId 68 returns a result.
        /// </summary>
        [System.Runtime.InteropServices.DispId(69)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldSetAutoCompleteIgnoreCase([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool pbIgnoreCase);

        /// <summary>
        /// The masked-area members at DispIds 70 to 72 carry no arguments, so a receiver learns
        /// only which kind of change happened.
        /// </summary>
        [System.Runtime.InteropServices.DispId(70)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptMaskedAreaAdded();

        [System.Runtime.InteropServices.DispId(71)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptMaskedAreaRemoved();

        [System.Runtime.InteropServices.DispId(72)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptMaskedAreaModified();

        /// <summary>
        /// Reads a field's label text by FieldName; ScriptFieldLabelGetText (DispId 84) has the
        /// same signature under a different DispId.
        /// </summary>
        [System.Runtime.InteropServices.DispId(73)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldGetLabelText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pLabelText);

        [System.Runtime.InteropServices.DispId(74)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldSetLabelText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string LabelText);

        /// <summary>
        /// Table text is keyed by Name and uses the same in/out BSTR pattern as label and group
        /// text.
        /// </summary>
        [System.Runtime.InteropServices.DispId(75)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableGetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pText);

        [System.Runtime.InteropServices.DispId(76)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableSetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text);

        /// <summary>
        /// Takes only the field name and returns nothing, so a refresh has no result to check.
        /// </summary>
        [System.Runtime.InteropServices.DispId(77)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptMiniViewerRefresh([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// Same R, G, B int triple as ScriptLabelSetForeColor, but the target is found by FieldName
        /// rather than a label name.
        /// </summary>
        [System.Runtime.InteropServices.DispId(78)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldLabelSetForeColor([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, int R, int G, int B);

        /// <summary>
        /// Reverses ScriptFieldLabelSetForeColor for the named field.
        /// </summary>
        [System.Runtime.InteropServices.DispId(79)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldLabelResetForeColor([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName);

        /// <summary>
        /// Field label visibility is a separate flag from the field's own (DispId 23).
        /// </summary>
        [System.Runtime.InteropServices.DispId(80)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldLabelGetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbVisible);

        [System.Runtime.InteropServices.DispId(81)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldLabelSetVisible([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool bVisible);

        [System.Runtime.InteropServices.DispId(82)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldLabelGetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, ref bool pbEnabled);

        [System.Runtime.InteropServices.DispId(83)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldLabelSetEnabled([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, bool bEnabled);

        /// <summary>
        /// Same signature as ScriptFieldGetLabelText (DispId 73); the two differ only in DispId.
        /// </summary>
        [System.Runtime.InteropServices.DispId(84)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptFieldLabelGetText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pText);

        /// <summary>
        /// Takes a position among selected rows by value and returns the matching row index through
        /// the ref int; for example, if rows 3 and 7 are the selected ones, SelectedRowIndex 1
        /// would come back as 7.
        /// </summary>
        [System.Runtime.InteropServices.DispId(85)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScriptTableRowMapSelectedIndexToGlobalIndex([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FieldName, int SelectedRowIndex, ref int GlobalRowIndex);
    }
}
