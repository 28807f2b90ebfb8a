// Members that callers use on the viewer's objects and that the first commit's I... interfaces and ...Classes do
// not hold: each is added to both sides, so that every class implements its interfaces. The selection indexes that
// callers read as SelectedIndex(i) and SelectedZonesIndex(i) are written as methods beside the indexed getters.
namespace Galtarix.Memphis.Viewer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public partial interface IMpsSelectionZone
    {
        /// <summary>
        /// None of these members has a managed body: InternalCall with MethodCodeType.Runtime makes
        /// the runtime forward each call by DispId. The DispId on a property and on its accessors
        /// must also appear unchanged on the matching member of MpsSelectionZoneClass.
        /// </summary>
        [DispId(1)]
        int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(1)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(1)] set; }
        /// <summary>
        /// Position and size are four separate properties. Moving or resizing a zone therefore
        /// takes one setter call per value, each a separate call into the native object.
        /// </summary>
        [DispId(2)]
        int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(2)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(2)] set; }
        [DispId(3)]
        int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(3)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(3)] set; }
        [DispId(4)]
        int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(4)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(4)] set; }
        /// <summary>
        /// The getter's return and the setter's value are both marshalled as BSTR, so a null string
        /// set here crosses as a null BSTR.
        /// </summary>
        [DispId(5)]
        string Text { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(5)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(5)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(6)]
        bool Selected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(6)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(6)] set; }
        [DispId(7)]
        bool Visible { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(7)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(7)] set; }
        [DispId(8)]
        bool Locked { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(8)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(8)] set; }
        /// <summary>
        /// The colour properties are plain uint values, passed to the native object unchanged with
        /// no conversion in this code.
        /// </summary>
        [DispId(9)]
        uint BackgroundColor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(9)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(9)] set; }
        [DispId(10)]
        uint BorderColor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(10)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(10)] set; }
        [DispId(11)]
        uint TextBackColor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(11)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(11)] set; }
        [DispId(12)]
        bool BorderVisible { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(12)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(12)] set; }
        [DispId(13)]
        int BorderWidth { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(13)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(13)] set; }
        /// <summary>
        /// BorderStyle and ZoneType use the viewer's enum types, which cross the boundary as their
        /// underlying integers.
        /// </summary>
        [DispId(14)]
        MpsBorderStyle BorderStyle { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(14)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(14)] set; }
        [DispId(16)]
        bool Transparent { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(16)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(16)] set; }
        [DispId(17)]
        MpsZoneType ZoneType { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(21)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(21)] set; }
        /// <summary>
        /// ForeignId, LongTag and StringTag are settable values that no code in this file reads or
        /// gives a meaning.
        /// </summary>
        [DispId(18)]
        int ForeignId { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(22)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(22)] set; }
        [DispId(19)]
        int LongTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(19)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(19)] set; }
        [DispId(20)]
        string StringTag { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(20)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(20)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class MpsSelectionZoneClass
    {
        /// <summary>
        /// The class side declares each member public virtual extern. It matches the
        /// IMpsSelectionZone member by name, type and accessors, so a change made on only one side
        /// breaks the implementation of that member.
        /// </summary>
        [DispId(1)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] set; }
        [DispId(2)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall), DispId(2)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(2)] set; }
        [DispId(3)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall), DispId(3)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(3)] set; }
        [DispId(4)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] set; }
        /// <summary>
        /// The BStr attributes mirror the interface, so the string is marshalled the same way
        /// whichever side the caller goes through.
        /// </summary>
        [DispId(5)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(6)]
        public virtual extern bool Selected { [MethodImpl(MethodImplOptions.InternalCall), DispId(6)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(6)] set; }
        [DispId(7)]
        public virtual extern bool Visible { [MethodImpl(MethodImplOptions.InternalCall), DispId(7)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(7)] set; }
        [DispId(8)]
        public virtual extern bool Locked { [MethodImpl(MethodImplOptions.InternalCall), DispId(8)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(8)] set; }
        /// <summary>
        /// Colours stay uint here too; a different type on the class would no longer match the
        /// interface member.
        /// </summary>
        [DispId(9)]
        public virtual extern uint BackgroundColor { [MethodImpl(MethodImplOptions.InternalCall), DispId(9)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(9)] set; }
        [DispId(10)]
        public virtual extern uint BorderColor { [MethodImpl(MethodImplOptions.InternalCall), DispId(10)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(10)] set; }
        [DispId(11)]
        public virtual extern uint TextBackColor { [MethodImpl(MethodImplOptions.InternalCall), DispId(11)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(11)] set; }
        [DispId(12)]
        public virtual extern bool BorderVisible { [MethodImpl(MethodImplOptions.InternalCall), DispId(12)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(12)] set; }
        [DispId(13)]
        public virtual extern int BorderWidth { [MethodImpl(MethodImplOptions.InternalCall), DispId(13)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(13)] set; }
        [DispId(14)]
        public virtual extern MpsBorderStyle BorderStyle { [MethodImpl(MethodImplOptions.InternalCall), DispId(14)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(14)] set; }
        [DispId(16)]
        public virtual extern bool Transparent { [MethodImpl(MethodImplOptions.InternalCall), DispId(16)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(16)] set; }
        /// <summary>
        /// Each DispId on the property and on its accessors repeats the interface's numbers
        /// exactly.
        /// </summary>
        [DispId(17)]
        public virtual extern MpsZoneType ZoneType { [MethodImpl(MethodImplOptions.InternalCall), DispId(21)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(21)] set; }
        [DispId(18)]
        public virtual extern int ForeignId { [MethodImpl(MethodImplOptions.InternalCall), DispId(22)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(22)] set; }
        [DispId(19)]
        public virtual extern int LongTag { [MethodImpl(MethodImplOptions.InternalCall), DispId(19)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(19)] set; }
        [DispId(20)]
        public virtual extern string StringTag { [MethodImpl(MethodImplOptions.InternalCall), DispId(20)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(20)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial interface IMpsSelectionZones
    {
        /// <summary>
        /// Count and SelectedZonesCount are read-only. Each read is a separate call, so both counts
        /// come from the native object at the moment of the call.
        /// </summary>
        [DispId(1)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(1)] get; }
        [DispId(14)]
        int SelectedZonesCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(14)] get; }
        /// <summary>
        /// DispId 0 is the COM default member, so a dispatch caller writing zones(i) reaches this
        /// indexer. The native collection decides the valid index range and the index base.
        /// </summary>
        [DispId(0)]
        MpsSelectionZone this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(0)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Declared as a method with SelIndex rather than as an indexed property, so C# callers
        /// write SelectedZonesIndex(i) the same way dispatch callers do. The native object decides
        /// what happens with an out-of-range SelIndex.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(15)]
        int SelectedZonesIndex([In] int SelIndex);
        /// <summary>
        /// Unlike the counts, DefBackgroundColor and DefBorderVisible have setters; how they apply
        /// to zones is up to the native collection.
        /// </summary>
        [DispId(30)]
        uint DefBackgroundColor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(30)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(30)] set; }
        [DispId(31)]
        bool DefBorderVisible { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(31)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(31)] set; }
    }

    public partial class MpsSelectionZonesClass
    {
        /// <summary>
        /// These class members repeat the interface's DispIds 1, 14, 0, 15, 30 and 31 one for one,
        /// and the runtime supplies their bodies.
        /// </summary>
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] get; }
        [DispId(14)]
        public virtual extern int SelectedZonesCount { [MethodImpl(MethodImplOptions.InternalCall), DispId(14)] get; }
        [DispId(0)]
        public virtual extern MpsSelectionZone this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall), DispId(0)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Kept as a method on the class as well, so it matches the interface method's signature.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern int SelectedZonesIndex([In] int SelIndex);
        [DispId(30)]
        public virtual extern uint DefBackgroundColor { [MethodImpl(MethodImplOptions.InternalCall), DispId(30)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(30)] set; }
        [DispId(31)]
        public virtual extern bool DefBorderVisible { [MethodImpl(MethodImplOptions.InternalCall), DispId(31)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(31)] set; }
    }

    public partial interface IMpsAnnotations
    {
        /// <summary>
        /// The annotation collection follows the zone collection's numbering: count at 1, selected
        /// count at 14, default member at 0 and selection index at 15.
        /// </summary>
        [DispId(1)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(1)] get; }
        /// <summary>
        /// DefVisible is the only settable member shown on this collection.
        /// </summary>
        [DispId(5)]
        bool DefVisible { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(5)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(5)] set; }
        [DispId(14)]
        int SelectedCount { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(14)] get; }
        /// <summary>
        /// As with zones, DispId 0 lets dispatch callers index the collection directly as
        /// annotations(i).
        /// </summary>
        [DispId(0)]
        MpsAnnotation this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(0)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Written as a method for the same reason as SelectedZonesIndex, so callers write
        /// SelectedIndex(i).
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(15)]
        int SelectedIndex([In] int SelIndex);
    }

    public partial class MpsAnnotationsClass
    {
        /// <summary>
        /// The class side matches IMpsAnnotations member for member, with the same DispIds and
        /// get-only counts.
        /// </summary>
        [DispId(1)]
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] get; }
        [DispId(5)]
        public virtual extern bool DefVisible { [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] set; }
        [DispId(14)]
        public virtual extern int SelectedCount { [MethodImpl(MethodImplOptions.InternalCall), DispId(14)] get; }
        [DispId(0)]
        public virtual extern MpsAnnotation this[[In] int Index] { [MethodImpl(MethodImplOptions.InternalCall), DispId(0)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Must keep the int SelIndex parameter and the int return type to implement the interface
        /// method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern int SelectedIndex([In] int SelIndex);
    }

    public partial interface IMpsDocProps
    {
        /// <summary>
        /// Every member shown on IMpsDocProps is get-only, so none of them can change the document
        /// through this interface.
        /// </summary>
        [DispId(1)]
        string Filename { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(1)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(2)]
        int Width { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(2)] get; }
        [DispId(3)]
        int Height { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(3)] get; }
        /// <summary>
        /// The X and Y values are separate properties, so callers read each one with its own call.
        /// </summary>
        [DispId(4)]
        int XRes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(4)] get; }
        [DispId(5)]
        int YRes { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(5)] get; }
    }

    public partial class MpsDocPropsClass
    {
        /// <summary>
        /// The class repeats the get-only members with the same DispIds and the same BStr return
        /// for Filename.
        /// </summary>
        [DispId(1)]
        public virtual extern string Filename { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(2)]
        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall), DispId(2)] get; }
        [DispId(3)]
        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall), DispId(3)] get; }
        [DispId(4)]
        public virtual extern int XRes { [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] get; }
        [DispId(5)]
        public virtual extern int YRes { [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] get; }
    }

    public partial class MpsViewerClass
    {
        /// <summary>
        /// Each event is virtual extern, so its add and remove accessors have no managed body and
        /// += and -= go through the runtime. A handler must match the event's own delegate type.
        /// </summary>
        public virtual extern event _IMpsViewerEvents_ZoneAddedEventHandler ZoneAdded;
        public virtual extern event _IMpsViewerEvents_ZoneDeletedEventHandler ZoneDeleted;
        public virtual extern event _IMpsViewerEvents_ZoneMovedEventHandler ZoneMoved;
        public virtual extern event _IMpsViewerEvents_ZoneResizedEventHandler ZoneResized;
        public virtual extern event _IMpsViewerEvents_ZoneSelectionChangedEventHandler ZoneSelectionChanged;
        /// <summary>
        /// The mouse events are separate members, and each needs its own subscription.
        /// </summary>
        public virtual extern event _IMpsViewerEvents_MouseDownEventHandler MouseDown;
        public virtual extern event _IMpsViewerEvents_MouseMoveEventHandler MouseMove;
        public virtual extern event _IMpsViewerEvents_MouseUpEventHandler MouseUp;
        public virtual extern event _IMpsViewerEvents_ZoomChangedEventHandler ZoomChanged;
        /// <summary>
        /// The key events likewise have one delegate type each and are subscribed separately.
        /// </summary>
        public virtual extern event _IMpsViewerEvents_KeyDownEventHandler KeyDown;
        public virtual extern event _IMpsViewerEvents_KeyPressEventHandler KeyPress;
        public virtual extern event _IMpsViewerEvents_KeyUpEventHandler KeyUp;
        public virtual extern event _IMpsViewerEvents_OffsetChangedEventHandler OffsetChanged;
        public virtual extern event _IMpsViewerEvents_MouseDoubleClickEventHandler MouseDoubleClick;
        public virtual extern event _IMpsViewerEvents_MouseLeaveEventHandler MouseLeave;
        public virtual extern event _IMpsViewerEvents_MouseHoverEventHandler MouseHover;
        public virtual extern event _IMpsViewerEvents_MouseEnterEventHandler MouseEnter;
        /// <summary>
        /// ZoneDeleted2 is a separate event with its own delegate type, so a handler on ZoneDeleted
        /// does not receive it.
        /// </summary>
        public virtual extern event _IMpsViewerEvents_ZoneDeleted2EventHandler ZoneDeleted2;
        public virtual extern event _IMpsViewerEvents_AnnotationAddedEventHandler AnnotationAdded;
        public virtual extern event _IMpsViewerEvents_AnnotationDeletedEventHandler AnnotationDeleted;
        public virtual extern event _IMpsViewerEvents_AnnotationMovedEventHandler AnnotationMoved;
        public virtual extern event _IMpsViewerEvents_AnnotationSelectionChangedEventHandler AnnotationSelectionChanged;
        /// <summary>
        /// AnnotationDeleted2 likewise stands apart from AnnotationDeleted and needs its own
        /// subscription.
        /// </summary>
        public virtual extern event _IMpsViewerEvents_AnnotationDeleted2EventHandler AnnotationDeleted2;
        public virtual extern event _IMpsViewerEvents_AnnotationOpenedEventHandler AnnotationOpened;
        /// <summary>
        /// SelectedZonesMoved and SelectionChanged are separate from ZoneMoved and
        /// ZoneSelectionChanged, each with its own delegate type.
        /// </summary>
        public virtual extern event _IMpsViewerEvents_SelectedZonesMovedEventHandler SelectedZonesMoved;
        public virtual extern event _IMpsViewerEvents_SelectionChangedEventHandler SelectionChanged;
    }
}
