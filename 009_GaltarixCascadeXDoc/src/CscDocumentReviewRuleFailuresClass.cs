/*
 * Wraps a COM list of review rule failures. Add passes a description string and a bool flag
 * inbound, Remove takes an int index, and Clear takes no arguments.
 */
namespace Galtarix.Cascade.XDoc {
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[ComImport, ClassInterface(ClassInterfaceType.None), Guid("4CF5A181-58E0-47EB-8878-384D14EC6B2A"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
public partial class CscDocumentReviewRuleFailuresClass : ICscDocumentReviewRuleFailures, CscDocumentReviewRuleFailures
{
    /// <summary>
    /// Both arguments are inbound only, and the string crosses as a BSTR.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1)]
    public virtual extern void Add([In, MarshalAs(UnmanagedType.BStr)] string Description, [In] bool ConfirmAllowed);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(2)]
    public virtual extern void Remove([In] int Index);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(5)]
    public virtual extern void Clear();
}
}
