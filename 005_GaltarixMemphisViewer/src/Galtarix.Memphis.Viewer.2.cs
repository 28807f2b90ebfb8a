/*
 * Declares managed wrappers for a COM document viewer component. It covers coclasses for
 * annotations, document properties, masked areas, selection zones and the viewer itself, plus the
 * enums their members take. Each class is a ComImport type whose extern InternalCall methods have
 * no managed body, so every call goes to the underlying COM object, and DispId gives the member
 * number that late-bound callers use. MpsViewerClass is marked FLicensed, and it lists
 * _IMpsViewerEvents as its source interface so that component events arrive as .NET events.
 * Several enums add alias names that share a value with an existing member.
 */
namespace Galtarix.Memphis.Viewer {
  [System.Runtime.InteropServices.ComImport]
  [System.Runtime.InteropServices.Guid("D5C5D3CE-F099-49DB-BF1B-42E873832061")]
  [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
  [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
  public partial class MpsAnnotationsClass : Galtarix.Memphis.Viewer.IMpsAnnotations, Galtarix.Memphis.Viewer.MpsAnnotations {
    /// <summary>
    /// Like every member here, this has no managed state to update: the call passes straight to the
    /// COM object, and any failure it reports comes back to the caller as a COM exception.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(2)]
    public virtual extern void Clear();
    
    /// <summary>
    /// Index is passed by value and marked In, so nothing is copied back. Range checking is left to
    /// the component.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(3)]
    public virtual extern void Remove([System.Runtime.InteropServices.In()] int Index);
    
    /// <summary>
    /// Left and Top go in as plain ints, and the three strings are marshaled as BSTRs. The return
    /// value is marshaled as a COM interface and typed MpsAnnotation, so the caller gets the new
    /// item's object directly rather than an index.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(4)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
    public virtual extern Galtarix.Memphis.Viewer.MpsAnnotation Add([System.Runtime.InteropServices.In()] int Left, [System.Runtime.InteropServices.In()] int Top, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string newVal, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string newAuthor, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string newTimeStamp);
    
    /// <summary>
    /// Index goes in one way. DispIds 5 and 6 are not used by any member of this class, so the
    /// numbering here is not contiguous.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(7)]
    public virtual extern void SelectAnnotation([System.Runtime.InteropServices.In()] int Index);
    
    /// <summary>
    /// Takes no arguments and returns nothing; the only effect is inside the component.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(8)]
    public virtual extern void DeselectAnnotations();
    
    /// <summary>
    /// Pairs with UnlockAllAnnotations below. Each is a separate dispatch call with no managed flag
    /// recording which one ran last.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(9)]
    public virtual extern void LockAllAnnotations();
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(10)]
    public virtual extern void UnlockAllAnnotations();
    
    /// <summary>
    /// Pairs with HideAllAnnotations. Neither call returns a value, so the caller cannot read the
    /// resulting state through these methods.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(11)]
    public virtual extern void ShowAllAnnotations();
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(12)]
    public virtual extern void HideAllAnnotations();
    
    /// <summary>
    /// Works on whatever the component currently holds as selected, so its effect depends on
    /// earlier SelectAnnotation and DeselectAnnotations calls.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(13)]
    public virtual extern void DeleteSelectedAnnotation();
    
    /// <summary>
    /// SpecialName together with the get_ prefix makes this the getter of an indexed property at
    /// DispId 15. SelIndex chooses which selected entry to read, and the int result comes straight
    /// from the component.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Runtime.InteropServices.DispId(15)]
    public virtual extern int get_SelectedIndex([System.Runtime.InteropServices.In()] int SelIndex);
  }
  
  /// <summary>
  /// The first three members are distinct values from 0 to 2. Because MPS_BORDERTYPE_SOLID also
  /// equals 0, it compares equal to Mps_BS_Solid, and the two cannot both be case labels in one
  /// switch.
  /// </summary>
  public enum MpsBorderStyle {
    
    Mps_BS_Solid = 0,
    
    Mps_BS_Dashed = 1,
    
    Mps_BS_Dotted = 2,
    
    // The names the locator regions use: a solid border, or none.
    MPS_BORDERTYPE_SOLID = Mps_BS_Solid,
    
    /// <summary>
    /// A value of 3 falls outside the three drawing styles, so code that maps only the values 0 to
    /// 2 to line styles has to handle it separately.
    /// </summary>
    MPS_BORDERTYPE_NONE = 3,
  }
  
  [System.Runtime.InteropServices.ComImport()]
  [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
  [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
  [System.Runtime.InteropServices.Guid("A5C5D7CE-C091-69D9-BF1C-B2E878832061")]
  public partial class MpsDocPropsClass : Galtarix.Memphis.Viewer.IMpsDocProps, Galtarix.Memphis.Viewer.MpsDocProps {
    /// <summary>
    /// The only member declared in this class. It takes nothing, returns nothing, and is dispatched
    /// as DispId 6.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(6)]
    public virtual extern void Clean();
  }
  
  [System.Runtime.InteropServices.ComImport()]
  [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
  [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
  [System.Runtime.InteropServices.Guid("B5C5D7CB-E09E-59DB-AF1A-A2E873832062")]
  public class MpsMaskedAreasClass : Galtarix.Memphis.Viewer.IMpsMaskedAreas, Galtarix.Memphis.Viewer.MpsMaskedAreas {
    /// <summary>
    /// Uses the same Clear, Remove and Add pattern as the other collections, but on its own
    /// DispIds, 3 to 5.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(3)]
    public virtual extern void Clear();
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(4)]
    public virtual extern void Remove([System.Runtime.InteropServices.In()] int Index);
    
    /// <summary>
    /// Color is an OLE_COLOR carried as a uint. Page is a sixth int passed after the rectangle. The
    /// method returns void, so unlike the annotation Add, no object for the new area comes back.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(5)]
    public virtual extern void Add([System.Runtime.InteropServices.In()] int Left, [System.Runtime.InteropServices.In()] int Top, [System.Runtime.InteropServices.In()] int Width, [System.Runtime.InteropServices.In()] int Height, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.ComAliasName("stdole.OLE_COLOR")] uint Color, [System.Runtime.InteropServices.In()] int Page);
  }
  
  /// <summary>
  /// The two aliases repeat the values 0 and 1. Enum.ToString on an aliased value may return either
  /// name, so code that logs or stores these by name should compare them by value instead.
  /// </summary>
  public enum MpsMousePointerMode {
    
    MpsMousePointerAutomatic = 0,
    
    MpsMousePointerHourglass = 1,
    
    // Further names that the zone locator uses.
    MpsMousePointerModeStdArrow = MpsMousePointerAutomatic,
    
    MpsMousePointerModeAppStarting = MpsMousePointerHourglass,
  }
  
  [System.Runtime.InteropServices.ComImport()]
  [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
  [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
  [System.Runtime.InteropServices.Guid("74C80466-5E68-419A-99D4-9C8FB8260F9F")]
  public partial class MpsSelectionZoneClass : Galtarix.Memphis.Viewer.IMpsSelectionZone, Galtarix.Memphis.Viewer.MpsSelectionZone {
    /// <summary>
    /// The only member declared here. It takes no arguments, so any inner zone it reads is held by
    /// the component, not passed by the caller.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(26)]
    public virtual extern void UpdateFromInnerZone();
  }
  
  [System.Runtime.InteropServices.ComImport()]
  [System.Runtime.InteropServices.Guid("401E26EE-3241-484D-8B7A-C0F05B7A159D")]
  [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
  [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
  public partial class MpsSelectionZonesClass : Galtarix.Memphis.Viewer.IMpsSelectionZones, Galtarix.Memphis.Viewer.MpsSelectionZones {
    /// <summary>
    /// Shares its DispId numbers 3 and 4 with the masked-area collection, but each class dispatches
    /// on its own COM object.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(3)]
    public virtual extern void Clear();
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(4)]
    public virtual extern void Remove([System.Runtime.InteropServices.In()] int Index);
    
    /// <summary>
    /// Text is optional and has a default, so C# callers may pass only the four ints. The new zone
    /// is returned as an MpsSelectionZone interface.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(5)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
    public virtual extern Galtarix.Memphis.Viewer.MpsSelectionZone Append([System.Runtime.InteropServices.In()] int Left, [System.Runtime.InteropServices.In()] int Top, [System.Runtime.InteropServices.In()] int Width, [System.Runtime.InteropServices.In()] int Height, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue("")] string Text);
    
    /// <summary>
    /// DeselectPreviousZone defaults to true, so a call that passes only Index sends true. To send
    /// false, the caller must pass it explicitly.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(12)]
    public virtual extern void SelectZone([System.Runtime.InteropServices.In()] int Index, [System.Runtime.InteropServices.Optional()] [System.Runtime.InteropServices.DefaultParameterValue(true)] bool DeselectPreviousZone);
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(13)]
    public virtual extern void DeselectAllZones();
    
    /// <summary>
    /// Same indexed-getter pattern as get_SelectedIndex on the annotations class, also at DispId
    /// 15. SelIndex picks which selected zone's index to return.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.CompilerServices.SpecialName()]
    [System.Runtime.InteropServices.DispId(15)]
    public virtual extern int get_SelectedZonesIndex([System.Runtime.InteropServices.In()] int SelIndex);
    
    /// <summary>
    /// Pairs with UnlockAllZones at DispId 17. Neither call takes arguments or keeps any managed
    /// record of its state.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(16)]
    public virtual extern void LockAllZones();
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(17)]
    public virtual extern void UnlockAllZones();
    
    /// <summary>
    /// Acts on whatever is selected at the time of the call, which SelectZone and DeselectAllZones
    /// set up beforehand.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(20)]
    public virtual extern void DeleteSelectedZones();
    
    /// <summary>
    /// Takes four points as eight ints, in the order P1 to P4, plus an MpsZoneDrawMode. Unlike
    /// Append, Text has no default here and must always be supplied.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(21)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
    public virtual extern Galtarix.Memphis.Viewer.MpsSelectionZone Append2([System.Runtime.InteropServices.In()] int P1X, [System.Runtime.InteropServices.In()] int P1Y, [System.Runtime.InteropServices.In()] int P2X, [System.Runtime.InteropServices.In()] int P2Y, [System.Runtime.InteropServices.In()] int P3X, [System.Runtime.InteropServices.In()] int P3Y, [System.Runtime.InteropServices.In()] int P4X, [System.Runtime.InteropServices.In()] int P4Y, [System.Runtime.InteropServices.In()] Galtarix.Memphis.Viewer.MpsZoneDrawMode ZoneDrawMode, [System.Runtime.InteropServices.In()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text);
  }
  
  /// <summary>
  /// The alias MpsSelectRubber equals Mps_TT_Insert (1), and MpsSelectInvertRubber equals
  /// Mps_TT_InvertSelection (4). Code that tests for either value therefore matches both names.
  /// </summary>
  public enum MpsToolType {
    
    Mps_TT_None = 0,
    
    Mps_TT_Insert = 1,
    
    Mps_TT_Resize = 2,
    
    Mps_TT_Move = 3,
    
    Mps_TT_InvertSelection = 4,
    
    // Further names that the zone locator uses: a rubber band that selects, and one that inverts the selection.
    MpsSelectRubber = Mps_TT_Insert,
    
    MpsSelectInvertRubber = Mps_TT_InvertSelection,
  }
  
  /// <summary>
  /// Values 0 to 2 with no aliases; the centered value is 0.
  /// </summary>
  public enum MpsViewAlignmentX {
    
    MpsAlignCenterX = 0,
    
    MpsAlignLeft = 1,
    
    MpsAlignRight = 2,
  }
  
  /// <summary>
  /// Mirrors MpsViewAlignmentX on the vertical axis with the same numbers: 0 is centered, 1 and 2
  /// are the two edges.
  /// </summary>
  public enum MpsViewAlignmentY {
    
    MpsAlignCenterY = 0,
    
    MpsAlignTop = 1,
    
    MpsAlignBottom = 2,
  }
  
  /// <summary>
  /// mpsFlat differs from MpsAppearanceFlat only in letter case, and both are 0. Enum.Parse with
  /// ignoreCase set therefore lands on value 0 whichever of the two it matches.
  /// </summary>
  public enum MpsViewAppearance {
    
    MpsAppearanceFlat = 0,
    
    MpsAppearance3D = 1,
    // Further names that callers use.
    mpsFlat = MpsAppearanceFlat,
  }
  
  /// <summary>
  /// Four names map to 0: MpsNoBorder and the three aliases below. Parsing any of them yields the
  /// same value, and ToString may print any of them.
  /// </summary>
  public enum MpsViewBorderStyle {
    
    MpsNoBorder = 0,
    
    /// <summary>
    /// The only non-zero member, so a test against 0 is enough to tell "no border" from "fixed
    /// single".
    /// </summary>
    MpsBorderFixedSingle = 1,
    // Further names that callers use.
    mpsNoBorder = MpsNoBorder,
    MpsNone = MpsNoBorder,
    mpsBorderStyleNone = MpsNoBorder,
  }
  
  /// <summary>
  /// Three distinct values 0 to 2, with no aliases.
  /// </summary>
  public enum MpsViewZoomStyle {
    
    MpsViewZoomStyleCenter = 0,
    
    MpsViewZoomStyleCenterOnMouse = 1,
    
    MpsViewZoomStyleZoomUnderMouse = 2,
  }
  
  [System.Runtime.InteropServices.ComImport()]
  [System.Runtime.InteropServices.Guid("9D765A2E-41C5-491D-8418-D2CDD0D563C4")]
  [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate | System.Runtime.InteropServices.TypeLibTypeFlags.FLicensed)]
  [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
  [System.Runtime.InteropServices.ComSourceInterfaces("Galtarix.Memphis.Viewer._IMpsViewerEvents\0\0")]
  public partial class MpsViewerClass : Galtarix.Memphis.Viewer.IMpsViewer, Galtarix.Memphis.Viewer.MpsViewer, Galtarix.Memphis.Viewer._IMpsViewerEvents_Event {
    /// <summary>
    /// Takes no factor or point. Any zoom step and centering rule is up to the component, and
    /// MpsViewZoomStyle's values name such choices.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(5)]
    public virtual extern void ZoomIn();
    
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(6)]
    public virtual extern void ZoomOut();
    
    /// <summary>
    /// Unlike most members here, these two ints have no In attribute. For by-value ints, marshaling
    /// is the same either way.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(15)]
    public virtual extern void ScrollTo(int XOffset, int YOffset);
    
    /// <summary>
    /// The rectangle is passed as Left, Top, Width and Height, the same layout used by
    /// MpsMaskedAreasClass.Add and MpsSelectionZonesClass.Append.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(18)]
    public virtual extern void ZoomToRectangle([System.Runtime.InteropServices.In()] int Left, [System.Runtime.InteropServices.In()] int Top, [System.Runtime.InteropServices.In()] int Width, [System.Runtime.InteropServices.In()] int Height);
    
    /// <summary>
    /// Takes the same four rectangle ints as ZoomToRectangle, followed by MinBorderDistance as a
    /// fifth int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(19)]
    public virtual extern void MakeRectangleVisible([System.Runtime.InteropServices.In()] int Left, [System.Runtime.InteropServices.In()] int Top, [System.Runtime.InteropServices.In()] int Width, [System.Runtime.InteropServices.In()] int Height, [System.Runtime.InteropServices.In()] int MinBorderDistance);
    
    /// <summary>
    /// This Clear belongs to the viewer object and is dispatched as DispId 20. It is separate from
    /// the Clear methods on the collection classes.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(20)]
    public virtual extern void Clear();
    
    /// <summary>
    /// Both parameters are in and out: the component converts the caller's client coordinates in
    /// place, so the document coordinates come back in the same variables.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(30)]
    public virtual extern void Client2Doc(ref int x, ref int y);
    
    /// <summary>
    /// Like Client2Doc, this converts the caller's x and y in place, from document to client
    /// coordinates.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(31)]
    public virtual extern void Doc2Client(ref int x, ref int y);
    
    /// <summary>
    /// Returns an int from the component. If a caller holds coordinates in the other space,
    /// Client2Doc or Doc2Client above can convert x and y before the call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(38)]
    public virtual extern int GetZoneAt([System.Runtime.InteropServices.In()] int x, [System.Runtime.InteropServices.In()] int y);
    
    /// <summary>
    /// Takes a single point, whereas ScrollTo takes offsets and MakeRectangleVisible takes a
    /// rectangle.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(41)]
    public virtual extern void CenterOn([System.Runtime.InteropServices.In()] int x, [System.Runtime.InteropServices.In()] int y);
    
    /// <summary>
    /// Mirrors GetZoneAt for annotations, with the same two In ints and an int result.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(50)]
    public virtual extern int GetAnnotationAt([System.Runtime.InteropServices.In()] int x, [System.Runtime.InteropServices.In()] int y);
    
    /// <summary>
    /// The icon handle crosses the boundary as a 32-bit int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(51)]
    public virtual extern void SetCustomAnnotationIcon([System.Runtime.InteropServices.In()] int hCustomIcon);
  }
  
  /// <summary>
  /// Supplies the ZoneDrawMode argument of Append2. It has three values, 0 to 2, with no aliases.
  /// </summary>
  public enum MpsZoneDrawMode {
    
    Mps_ZDMOuter = 0,
    
    Mps_ZDMInner = 1,
    
    Mps_ZDMBoth = 2,
  }
}
