/*
 * Declares two IDispatch-based COM event interfaces, one for page recognition and one for zone
 * recognition. It also declares one managed delegate type for each of their methods. Calls on
 * these interfaces reach a method by its DispId rather than by vtable position, so each number
 * must match the member ID the COM side uses. Most methods take ref parameters, so any value a
 * handler writes into them is visible to the caller once the call returns. Each delegate repeats
 * the parameter list and marshaling attributes of the interface method it is named after.
 */
namespace Galtarix.Memphis.Forms {
    /// <summary>
    /// The Guid is the identity COM uses for this interface. Changing it, or the dispatch type,
    /// makes the declaration refer to a different interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.Guid("39A5B8D2-DB80-4D9B-8AAE-A036A9C9E777")]
    public interface _IMpsPageRecognizingEvents {
        /// <summary>
        /// InternalCall marks a method with no managed body, so the runtime routes the call through
        /// COM interop. bCancel is passed by reference, which lets the handler hand a value back to
        /// the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        void OnStartPageProcessing(int Index, int Count, ref bool bCancel);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        void OnEndPageProcessing(int Index, int Count, ref bool bCancel);
        /// <summary>
        /// The rectangle arrives as four separate ints rather than a struct, together with the
        /// RecognizerPassNumber that reported it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        void OnReportRecognizedRect(int RecognizerPassNumber, int Left, int Top, int Right, int Bottom, 
            ref bool bCancel);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        void OnReportPercentage(int Percentage, ref bool bCancel);
        /// <summary>
        /// There are two by-reference flags, bRotated and bCancel, and the handler can set each one
        /// independently.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        void OnRotate(int Index, Galtarix.Memphis.FR.MpsRotationType Rotation, ref bool bRotated, ref bool bCancel);
        /// <summary>
        /// The profile is a by-reference parameter marshaled as a COM interface pointer, so an
        /// IMpsRecogProfile a handler assigns travels back to the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        void OnGetRecogProfileByID(int ID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
            ref Galtarix.Memphis.FR.IMpsRecogProfile ppProfile);
        /// <summary>
        /// GUID is marshaled from a BSTR to a managed string, so the lookup key is text rather than
        /// a System.Guid.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        void OnGetRecogProfileByGuid([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
            string GUID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ref Galtarix.Memphis.FR.IMpsRecogProfile ppProfile);
    }
    
    /// <summary>
    /// ComVisible(false) keeps this delegate out of what is exposed to COM. Its parameter list
    /// matches OnEndPageProcessing exactly.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IMpsPageRecognizingEvents_OnEndPageProcessingEventHandler(int Index, int Count, ref bool bCancel);
    
    /// <summary>
    /// This delegate keeps the same BStr and Interface marshaling as the interface method, so both
    /// the string and the ref profile are handled alike.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IMpsPageRecognizingEvents_OnGetRecogProfileByGuidEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
        string GUID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ref Galtarix.Memphis.FR.IMpsRecogProfile ppProfile);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IMpsPageRecognizingEvents_OnGetRecogProfileByIDEventHandler(int ID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
        ref Galtarix.Memphis.FR.IMpsRecogProfile ppProfile);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IMpsPageRecognizingEvents_OnReportPercentageEventHandler(int Percentage, ref bool bCancel);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IMpsPageRecognizingEvents_OnReportRecognizedRectEventHandler(int RecognizerPassNumber, int Left, int Top, int Right, int Bottom, 
        ref bool bCancel);
    
    /// <summary>
    /// This delegate mirrors OnRotate, including both ref flags.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IMpsPageRecognizingEvents_OnRotateEventHandler(int Index, Galtarix.Memphis.FR.MpsRotationType Rotation, ref bool bRotated, 
        ref bool bCancel);
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IMpsPageRecognizingEvents_OnStartPageProcessingEventHandler(int Index, int Count, ref bool bCancel);

    /// <summary>
    /// This second dispatch interface has its own Guid and carries only the two profile lookups.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.Guid("ECF6366D-5F5D-4B8E-901C-B5EA3B49AA8C")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _IMpsZoneRecognizingEvents {
        /// <summary>
        /// Here the ID lookup is DispId 1 and the GUID lookup is DispId 2, not 6 and 7 as on the
        /// page interface. DispIds are resolved per interface, so the same number can name
        /// different methods in the two.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        void OnGetRecogProfileByID(int ID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
            ref Galtarix.Memphis.FR.IMpsRecogProfile ppProfile);
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        void OnGetRecogProfileByGuid([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
            string GUID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
            ref Galtarix.Memphis.FR.IMpsRecogProfile ppProfile);
    }
    
    /// <summary>
    /// The signature is identical to the page-level GUID delegate, but this is a separate type.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IMpsZoneRecognizingEvents_OnGetRecogProfileByGuidEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
        string GUID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ref Galtarix.Memphis.FR.IMpsRecogProfile ppProfile);
    
    /// <summary>
    /// The parameters are identical to the page-level ID delegate, yet C# does not implicitly
    /// convert between the two delegate types.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _IMpsZoneRecognizingEvents_OnGetRecogProfileByIDEventHandler(int ID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
        ref Galtarix.Memphis.FR.IMpsRecogProfile ppProfile);
}
