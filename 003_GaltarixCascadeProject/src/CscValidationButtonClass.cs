/*
 * Wraps a COM validation button whose list of mappings is held by the COM object, not in managed
 * code. Every method is extern with InternalCall, so the runtime forwards each call to the
 * object's ICscValidationButton implementation. Strings cross that boundary as BSTRs. Callers add
 * mappings, read or delete one by position, query the count, or clear the list.
 */
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Class provides ICscValidationButton interface
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("0B472F61-84F7-4B70-B969-5946D04EF415")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public class CscValidationButtonClass : ICscValidationButton, CscValidationButton {
        /// <summary>
        /// Appends a pair of a source and a destination with its bIQVal flag; both strings are
        /// marshaled in as BSTRs.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AddMapping([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ssource, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string sdestination, [System.Runtime.InteropServices.InAttribute()] bool bIQVal);
        
        /// <summary>
        /// Fills the three out values for the mapping at pos, and the marshaler turns the returned
        /// BSTRs into managed strings.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void GetMapping([System.Runtime.InteropServices.InAttribute()] int pos, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] out string ssource, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] out string sdestination, out bool bIQVal);
        
        /// <summary>
        /// Takes the same position argument that GetMapping reads from.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DeleteMapping([System.Runtime.InteropServices.InAttribute()] int pos);
        
        /// <summary>
        /// Returns the number of stored mappings, which a caller can use to bound a loop over
        /// GetMapping positions.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int MappingCount();
        
        /// <summary>
        /// DispId 24 lets late-bound IDispatch callers reach this call by number instead of by
        /// name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClearMappings();
    }
}
