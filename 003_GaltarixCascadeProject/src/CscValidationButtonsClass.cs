/*
 * Wraps a COM collection of validation buttons, with the items held by the COM object. Add passes
 * a button in as an interface pointer, and Remove drops one by integer index. Two getters return a
 * button, found either by its tab index or by its name. Each extern InternalCall method forwards
 * to the object's ICscValidationButtons implementation, and its DispId gives late-bound callers a
 * numeric way in.
 */
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Class provides ICscValidationButtons interface
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("AFDE20A2-C5DF-4EC1-B215-479B446D330F")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public class CscValidationButtonsClass : ICscValidationButtons, CscValidationButtons {
        
        /// <summary>
        /// Marshals pNewButton as a COM interface pointer, so the argument must be a COM-backed
        /// CscValidationButton.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] CscValidationButton pNewButton);
        
        /// <summary>
        /// Index is an integer position; the lookup getters below take a tab index or a name
        /// instead.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Declared as a method with a get_ prefix, the getter form of an indexed property; the
        /// result comes back as an interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern CscValidationButton get_ItemByTabIndex(int Index);
        
        /// <summary>
        /// Name is sent as a BSTR, and the matching button returns as a CscValidationButton
        /// interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern CscValidationButton get_ItemByName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
    }
}
