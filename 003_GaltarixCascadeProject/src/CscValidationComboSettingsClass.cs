/*
 * Wraps COM combo settings that store a list of strings. GetStrings reads the list and SetStrings
 * replaces it, each as a single array that the interop marshaler converts, a SAFEARRAY of BSTRs by
 * default.
 */
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Class provides ICscValidationComboSettings interface
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("A91DD34A-2438-4BE8-8F70-6A1CFBBA4464")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    public class CscValidationComboSettingsClass : ICscValidationComboSettings, CscValidationComboSettings {
        
        /// <summary>
        /// Returns a managed copy of the strings that the COM object holds.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern string[] GetStrings();
        
        /// <summary>
        /// Takes the array by ref and marked In, so the caller's variable must hold the array being
        /// sent.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetStrings([System.Runtime.InteropServices.InAttribute()] ref string[] ppStrings);
    }
}
