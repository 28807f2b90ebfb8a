/*
 * Declares the managed contract for a COM viewer control. It has two enums for zone types and zoom
 * modes, where many alias names share the values of a few base members, and a dispatch-only event
 * interface with twenty-six events. Several events pass a ref flag or key code that a handler can
 * write, and the new value goes back to the caller. The delegates in the other files mirror these
 * event signatures one for one, so a sink can forward arguments unchanged.
 */
namespace Galtarix.Memphis.Viewer
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The base members take the implicit values 0, 1 and 2, so MpsZoneTypeUndefined is 0 and is
    /// the default of any field of this type.
    /// </summary>
    public enum MpsZoneType
    {
        MpsZoneTypeUndefined,
        MpsZoneTypeZone,
        MpsZoneTypeAnchorZone,
        // Further names that the zone locator uses.
        MPS_FORMS_DEFINED_ZONE = MpsZoneTypeZone,
        MPS_FORMS_ANCHOR_ZONE = MpsZoneTypeAnchorZone,
        MpsZoneTypeSelection = MpsZoneTypeZone,
        MpsZoneTypeAnchor = MpsZoneTypeAnchorZone
    }

    /// <summary>
    /// The four base members are 0 to 3 in order, and every later name is an alias of one of them,
    /// so the enum holds only four distinct values.
    /// </summary>
    public enum MpsZoomMode
    {
        MPSBestFit,
        MPSFitToWidth,
        MPSFitToHeight,
        MPSCustomZoom,
        // Further names that callers use.
        MPS_ZOOM_FIT_VIEW = MPSBestFit,
        MPS_ZOOM_FIXED = MPSCustomZoom,
        mpsZoomNone = MPSCustomZoom,
        ZOOM_MODE_ZOOM_TO_FIT = MPSBestFit,
        MpsDocFitToWindow = MPSBestFit,
        MpsZoomCurrent = MPSCustomZoom,
        MpsZoomPageWidth = MPSFitToWidth,
        MpsWidth = MPSFitToWidth,
        mpsZoomWidth = MPSFitToWidth,
        MpsFullHeight = MPSFitToHeight,
        mpsZoomHeight = MPSFitToHeight,
        mpsZoomModeFitPage = MPSBestFit,
        linActualSize = MPSBestFit,
        ZoomModeNone = MPSCustomZoom,
        MpsZoomBestFit = MPSBestFit,
        MpsZoomFitWidth = MPSFitToWidth,
        MpsZoomFree = MPSCustomZoom,
        BestFit = MPSBestFit,
        // Further names that the designer (119) uses.
        MPS_ZOOM_MODE_BEST_FIT = MPSBestFit,
        mpsZoomFitBoth = MPSBestFit,
        mpsZoomFixedPercent = MPSCustomZoom,
        mpszmBestFit = MPSBestFit,
        mpszmFitToWidth = MPSFitToWidth,
        MPS_ZOOM_BESTFIT = MPSBestFit,
        A2iAVIEWER_ZOOM_WINDOW = MPSBestFit
    }

    /// <summary>
    /// The interface is bound through IDispatch only, so each incoming event is matched to a method
    /// by its DispId, not by name or declaration order. Changing a DispId sends that event to a
    /// different handler. The DispIds run without gaps from 1 to 0x1a.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("0D5CCB3B-9AFD-40EF-9DD5-1B54D24D1003")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport]
    public interface _IMpsViewerEvents
    {
        /// <summary>
        /// bCancel is passed by ref, so a value that a handler writes is returned to the caller
        /// when the call ends.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ZoneAdded([In] int ZoneIndex, ref bool bCancel);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ZoneDeleted([In] int ZoneIndex, ref bool bCancel);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void ZoneMoved([In] int ZoneIndex, ref bool bCancel);
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ZoneResized([In] int ZoneIndex, ref bool bCancel);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        void ZoneSelectionChanged([In] int ZoneIndex, [In] bool bSelected, ref bool bCancel);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        void MouseDown([In] short Button, [In] int x, [In] int y, [In] bool vbShiftPressed, ref bool bHandled);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        void MouseMove([In] int ZoneIndex, [In] int AnnIndex, [In] int x, [In] int y, [In] MpsToolType ToolType, ref bool bHandled);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void MouseUp([In] short Button, [In] int x, [In] int y, ref bool bHandled);
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ZoomChanged();
        /// <summary>
        /// KeyDown, KeyPress and KeyUp pass the key code by ref, so a handler can change the code
        /// that the caller sees after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(10)]
        void KeyDown(ref short KeyCode, [In] short Shift);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(11)]
        void KeyPress(ref short KeyAscii);
        [DispId(12)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void KeyUp(ref short KeyCode, [In] short Shift);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(13)]
        void OffsetChanged([In] int OffsetX, [In] int OffsetY);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(14)]
        void MouseDoubleClick([In] short Button, [In] int x, [In] int y, [In] bool vbShiftPressed, ref bool bHandled);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(15)]
        void MouseLeave(ref bool bHandled);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x10)]
        void MouseHover(ref bool bHandled);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x11)]
        void MouseEnter([In] int x, [In] int y, ref bool bHandled);
        /// <summary>
        /// Unlike ZoneDeleted at DispId 2, this event has no ref flag, so a handler has nothing to
        /// return.
        /// </summary>
        [DispId(0x12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ZoneDeleted2([In] int ZoneIndex);
        [DispId(0x13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AnnotationAdded([In] int AnnIndex, ref bool bCancel);
        [DispId(20)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AnnotationDeleted([In] int AnnIndex, ref bool bCancel);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x15)]
        void AnnotationMoved([In] int AnnIndex, ref bool bCancel);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x16)]
        void AnnotationSelectionChanged([In] int AnnIndex, [In] bool bSelected, ref bool bCancel);
        /// <summary>
        /// Like ZoneDeleted2, this event carries only the index and has no ref flag to write back.
        /// </summary>
        [DispId(0x17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AnnotationDeleted2([In] int AnnIndex);
        [DispId(0x18)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AnnotationOpened([In] int AnnIndex, ref bool bCancel);
        /// <summary>
        /// SelectedZonesMoved and SelectionChanged carry no arguments, so they give no index or
        /// flag to a handler.
        /// </summary>
        [DispId(0x19)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SelectedZonesMoved();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x1a)]
        void SelectionChanged();
    }
}
