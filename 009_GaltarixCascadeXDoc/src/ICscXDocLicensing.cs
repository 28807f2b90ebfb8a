/*
 * Declares a one-method COM dual interface that passes license details to the COM object as three
 * BSTR strings and an integer checksum.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("1AB957A4-09DB-4201-BF05-F52EDC4F3C01")]
    public interface ICscXDocLicensing
    {
        /// <summary>
        /// Nothing is returned; if the object reports a failing HRESULT, the runtime turns it into
        /// an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void ActivateLicense([In, MarshalAs(UnmanagedType.BStr)] string CompanyName, [In, MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);
    }
}
