/*
 * Wraps a COM collection of validation fields held by the COM object. Add passes a field in as an
 * interface pointer, and Remove drops one by integer index. get_ItemByTabIndex fetches a field by
 * tab index, and get_Exists checks whether a field with a given name is present. Every extern
 * InternalCall method forwards to the ICscValidationFields implementation.
 */
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Class provides ICscValidationFields interface
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("6B7CA471-6D79-4C60-83DC-699D696F7EFD")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public partial class CscValidationFieldsClass : ICscValidationFields, CscValidationFields {
        
        /// <summary>
        /// Marshals pNewField as an interface pointer, so it must be a COM-backed
        /// CscValidationField.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Add([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] CscValidationField pNewField);
        
        /// <summary>
        /// Takes an integer position, the same kind of index that Remove takes in the button and
        /// label collections.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Looks a field up by tab index and returns it as a CscValidationField interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern CscValidationField get_ItemByTabIndex(int Index);
        
        /// <summary>
        /// Sends Name as a BSTR and returns whether the collection holds a field with that name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern bool get_Exists([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
    }
}
