/*
 * Binds a creatable COM token object with a single member, which hands a string to the object as a
 * BSTR.
 */
namespace Galtarix.Cascade.XDoc {
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[ComImport, Guid("2E516B1E-21E0-4399-8B5B-A0BCACDABC7B"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
public class CscDecryptionTokenClass : ICscDecryptionToken, CscDecryptionToken
{
    /// <summary>
    /// The string is inbound only, and nothing comes back.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(1)]
    public virtual extern void SetAuthenticationToken([In, MarshalAs(UnmanagedType.BStr)] string newVal);
}
}
