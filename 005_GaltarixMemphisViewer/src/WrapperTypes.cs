// Wrapper types of the viewer's type library that callers or the library's own files use and that no file of the
// first commit holds, written from the files beside them: the coclass interfaces (the Guid of their I... interface
// and the ...Class that implements them), the annotation's interface and coclass that callers reach through
// MpsAnnotations (with new Guids, since no file gives theirs), and the ..._Event interface of _IMpsViewerEvents
// with the delegates that callers handle.
namespace Galtarix.Memphis.Viewer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Because of the CoClass attribute, `new MpsViewer()` in C# creates an MpsViewerClass object
    /// and types the result as this interface. It declares nothing of its own, so each call to an
    /// IMpsViewer member goes through IMpsViewer's interface id, and each event comes from
    /// _IMpsViewerEvents_Event.
    /// </summary>
    [ComImport, Guid("2B7F8121-15C5-4E54-A35D-73695ECE7EF7"), CoClass(typeof(MpsViewerClass))]
    public interface MpsViewer : IMpsViewer, _IMpsViewerEvents_Event
    {
    }

    /// <summary>
    /// The annotation collection follows the same pattern: `new MpsAnnotations()` yields an
    /// MpsAnnotationsClass object, and every member used on it is declared on IMpsAnnotations.
    /// </summary>
    [ComImport, Guid("93D3C166-7579-480A-9201-7020DAB858B8"), CoClass(typeof(MpsAnnotationsClass))]
    public interface MpsAnnotations : IMpsAnnotations
    {
    }

    /// <summary>
    /// Gives IMpsSelectionZone a creatable name bound to MpsSelectionZoneClass; it adds no members,
    /// so calls go through IMpsSelectionZone.
    /// </summary>
    [ComImport, Guid("A8F0B952-F403-4672-A6DD-E1DC8559DA7A"), CoClass(typeof(MpsSelectionZoneClass))]
    public interface MpsSelectionZone : IMpsSelectionZone
    {
    }

    /// <summary>
    /// The zone collection counterpart of MpsSelectionZone; `new MpsSelectionZones()` creates an
    /// MpsSelectionZonesClass object.
    /// </summary>
    [ComImport, Guid("99A287B5-400B-46A1-861B-DD96D326788B"), CoClass(typeof(MpsSelectionZonesClass))]
    public interface MpsSelectionZones : IMpsSelectionZones
    {
    }

    /// <summary>
    /// `new MpsDocProps()` creates an MpsDocPropsClass object, and members are reached through
    /// IMpsDocProps.
    /// </summary>
    [ComImport, Guid("43D3C167-8571-580B-1202-8020EAB918BA"), CoClass(typeof(MpsDocPropsClass))]
    public interface MpsDocProps : IMpsDocProps
    {
    }

    /// <summary>
    /// Bound to MpsMaskedAreasClass in the same way; every member comes from IMpsMaskedAreas.
    /// </summary>
    [ComImport, Guid("33D3C166-7579-480A-9201-7020DAB858B6"), CoClass(typeof(MpsMaskedAreasClass))]
    public interface MpsMaskedAreas : IMpsMaskedAreas
    {
    }

    /// <summary>
    /// FDual lets callers bind either through the vtable or through IDispatch by the DispIds below.
    /// FNonExtensible fixes the dispatch member set as declared. With no InterfaceType attribute
    /// the runtime treats the interface as dual, so its vtable slots follow the order of the
    /// properties here. Inserting a property ahead of another shifts every later slot.
    /// </summary>
    [ComImport, Guid("63D3C166-7579-480A-9201-7020DAB858B7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMpsAnnotation
    {
        /// <summary>
        /// Left and Top are 32-bit ints. Each getter and setter shares one DispId, and IDispatch
        /// tells them apart by the property-get or property-put flag of the call.
        /// </summary>
        [DispId(1)]
        int Left { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(1)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(1)] set; }
        [DispId(2)]
        int Top { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(2)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(2)] set; }
        /// <summary>
        /// The string crosses as a BSTR in both directions, and In on the setter marks the value as
        /// passed into the object only.
        /// </summary>
        [DispId(3)]
        string AnnotationText { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(3)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(3)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(4)]
        string AnnotationAuthor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(4)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(4)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// The time stamp is a BSTR like the text and author, so the interface fixes no date type
        /// or format.
        /// </summary>
        [DispId(5)]
        string AnnotationTimeStamp { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(5)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(5)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Selected, Visible and Locked are bool, which calls on COM interfaces marshal as
        /// VARIANT_BOOL by default.
        /// </summary>
        [DispId(6)]
        bool Selected { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(6)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(6)] set; }
        [DispId(7)]
        bool Visible { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(7)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(7)] set; }
        [DispId(8)]
        bool Locked { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(8)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(8)] set; }
    }

    /// <summary>
    /// This coclass interface carries the same Guid as IMpsAnnotation, so asking the object for
    /// either one yields the same interface. `new MpsAnnotation()` creates an MpsAnnotationClass
    /// object.
    /// </summary>
    [ComImport, Guid("63D3C166-7579-480A-9201-7020DAB858B7"), CoClass(typeof(MpsAnnotationClass))]
    public interface MpsAnnotation : IMpsAnnotation
    {
    }

    /// <summary>
    /// ComImport with this Guid makes `new` create the COM object by that class id. FCanCreate
    /// marks it creatable, and ClassInterface None means only the listed interfaces are exposed.
    /// </summary>
    [ComImport, Guid("E5C5D3CE-F099-49DB-BF1B-42E873832062"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class MpsAnnotationClass : IMpsAnnotation, MpsAnnotation
    {
        /// <summary>
        /// Each extern member has no managed body; InternalCall hands the call to the runtime,
        /// which forwards it to the COM object. Its DispId must match the one on IMpsAnnotation:
        /// Left is 1 in both.
        /// </summary>
        [DispId(1)]
        public virtual extern int Left { [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] set; }
        [DispId(2)]
        public virtual extern int Top { [MethodImpl(MethodImplOptions.InternalCall), DispId(2)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(2)] set; }
        [DispId(3)]
        public virtual extern string AnnotationText { [MethodImpl(MethodImplOptions.InternalCall), DispId(3)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(3)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(4)]
        public virtual extern string AnnotationAuthor { [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Like the text and author, the time stamp uses BSTR marshaling on both accessors.
        /// </summary>
        [DispId(5)]
        public virtual extern string AnnotationTimeStamp { [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(6)]
        public virtual extern bool Selected { [MethodImpl(MethodImplOptions.InternalCall), DispId(6)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(6)] set; }
        [DispId(7)]
        public virtual extern bool Visible { [MethodImpl(MethodImplOptions.InternalCall), DispId(7)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(7)] set; }
        /// <summary>
        /// Locked takes DispId 8 and is the last property in both this class and IMpsAnnotation, so
        /// a new member belongs after it on both sides, in the same order.
        /// </summary>
        [DispId(8)]
        public virtual extern bool Locked { [MethodImpl(MethodImplOptions.InternalCall), DispId(8)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(8)] set; }
    }

    /// <summary>
    /// ComVisible false keeps this interface out of any exported type library, and FHidden hides it
    /// from type browsers. MpsViewer inherits it, so handlers are attached with += on an MpsViewer
    /// variable.
    /// </summary>
    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _IMpsViewerEvents_Event
    {
        /// <summary>
        /// Each zone event has its own delegate type, so a handler's parameters must match that
        /// event's delegate.
        /// </summary>
        event _IMpsViewerEvents_ZoneAddedEventHandler ZoneAdded;
        event _IMpsViewerEvents_ZoneDeletedEventHandler ZoneDeleted;
        event _IMpsViewerEvents_ZoneMovedEventHandler ZoneMoved;
        event _IMpsViewerEvents_ZoneResizedEventHandler ZoneResized;
        event _IMpsViewerEvents_ZoneSelectionChangedEventHandler ZoneSelectionChanged;
        /// <summary>
        /// Mouse events are separate events, so handling MouseDown delivers neither MouseMove nor
        /// MouseUp.
        /// </summary>
        event _IMpsViewerEvents_MouseDownEventHandler MouseDown;
        event _IMpsViewerEvents_MouseMoveEventHandler MouseMove;
        event _IMpsViewerEvents_MouseUpEventHandler MouseUp;
        event _IMpsViewerEvents_ZoomChangedEventHandler ZoomChanged;
        /// <summary>
        /// KeyDown, KeyPress and KeyUp are likewise three separate subscriptions with three
        /// delegate types.
        /// </summary>
        event _IMpsViewerEvents_KeyDownEventHandler KeyDown;
        event _IMpsViewerEvents_KeyPressEventHandler KeyPress;
        event _IMpsViewerEvents_KeyUpEventHandler KeyUp;
        /// <summary>
        /// OffsetChanged is distinct from ZoomChanged; a handler for one receives nothing from the
        /// other.
        /// </summary>
        event _IMpsViewerEvents_OffsetChangedEventHandler OffsetChanged;
        event _IMpsViewerEvents_MouseDoubleClickEventHandler MouseDoubleClick;
        event _IMpsViewerEvents_MouseLeaveEventHandler MouseLeave;
        event _IMpsViewerEvents_MouseHoverEventHandler MouseHover;
        event _IMpsViewerEvents_MouseEnterEventHandler MouseEnter;
        /// <summary>
        /// ZoneDeleted2 is an event of its own beside ZoneDeleted, with its own delegate, so code
        /// that must see both attaches a handler to each.
        /// </summary>
        event _IMpsViewerEvents_ZoneDeleted2EventHandler ZoneDeleted2;
        /// <summary>
        /// The annotation events parallel the zone events, each with its own delegate type.
        /// </summary>
        event _IMpsViewerEvents_AnnotationAddedEventHandler AnnotationAdded;
        event _IMpsViewerEvents_AnnotationDeletedEventHandler AnnotationDeleted;
        event _IMpsViewerEvents_AnnotationMovedEventHandler AnnotationMoved;
        event _IMpsViewerEvents_AnnotationSelectionChangedEventHandler AnnotationSelectionChanged;
        /// <summary>
        /// AnnotationDeleted2 likewise stands apart from AnnotationDeleted.
        /// </summary>
        event _IMpsViewerEvents_AnnotationDeleted2EventHandler AnnotationDeleted2;
        event _IMpsViewerEvents_AnnotationOpenedEventHandler AnnotationOpened;
        /// <summary>
        /// SelectedZonesMoved is distinct from ZoneMoved, and SelectionChanged from
        /// ZoneSelectionChanged and AnnotationSelectionChanged. Each needs its own subscription.
        /// </summary>
        event _IMpsViewerEvents_SelectedZonesMovedEventHandler SelectedZonesMoved;
        event _IMpsViewerEvents_SelectionChangedEventHandler SelectionChanged;
    }
}
