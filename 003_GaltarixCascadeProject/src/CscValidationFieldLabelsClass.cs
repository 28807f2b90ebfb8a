/*
 * Wraps a COM collection of validation field labels held by the COM object. Add takes a label as
 * an interface pointer, and Remove drops one by integer index. Lookups go by name: get_ItemByName
 * returns the label, and get_Exists reports whether a label with that name is present. Each extern
 * InternalCall method forwards to the ICscValidationFieldLabels implementation, and its DispId
 * gives late-bound callers a numeric way in.
 */
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Class provides ICscValidationFieldLabels interface
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("4C2133AB-1158-4086-8101-89C6A8936C41")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public partial class CscValidationFieldLabelsClass : ICscValidationFieldLabels, CscValidationFieldLabels {
        
        /// <summary>
        /// Marshals pNewFieldLabel as an interface pointer, so it must be a COM-backed
        /// CscValidationFieldLabel.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] CscValidationFieldLabel pNewFieldLabel);
        
        /// <summary>
        /// Removes by integer position, while the two lookups below work by name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Sends Name as a BSTR and returns the matching label as a CscValidationFieldLabel
        /// interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern CscValidationFieldLabel get_ItemByName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Lets a caller test a name before calling get_ItemByName, without fetching the item.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool get_Exists([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
    }
}
