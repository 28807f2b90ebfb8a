/*
 * Delegate with the same parameters as ValidateFolderFields. It takes a folder instead of a
 * document, and the error text and valid flag return by reference.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscMultiFieldScriptValidationEvents_ValidateFolderFieldsEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems ValItems, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);
}
