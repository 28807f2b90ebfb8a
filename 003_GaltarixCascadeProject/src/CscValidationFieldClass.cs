/*
 * Wraps a COM validation field and exposes its combo box strings. The list is read as a whole
 * array and written back as a whole array, by default as a SAFEARRAY of BSTRs.
 */
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Class provides ICscValidationField interface
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("3769AC41-9940-49FC-9C3C-7D99AA001D1B")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public class CscValidationFieldClass : ICscValidationField, CscValidationField {
        
        /// <summary>
        /// Reads the field's combo strings as one array.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern string[] GetComboStrings();
        
        /// <summary>
        /// Passes ppStrings by ref, marked In, to replace the field's combo strings.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetComboStrings([System.Runtime.InteropServices.InAttribute()] ref string[] ppStrings);
    }
}
