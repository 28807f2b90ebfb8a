/*
 * Delegate with the same parameters as Validate. The error text and the valid flag written by the
 * handler return to the caller by reference.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscMultiFieldScriptValidationEvents_ValidateEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems ValItems, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);
}
