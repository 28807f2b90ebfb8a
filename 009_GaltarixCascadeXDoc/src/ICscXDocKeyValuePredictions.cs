/*
 * Declares the COM dual interface for adding, removing by index and clearing
 * CscXDocKeyValuePrediction entries, with each call forwarded to the COM object.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the interface ID the runtime uses when it queries the native object, so it must
    /// match the native interface exactly.
    /// </summary>
    [ComImport, Guid("5AF268E8-E160-4BD4-BBCB-155DB9C94866"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscXDocKeyValuePredictions
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscXDocKeyValuePrediction pVal);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Remove([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
    }
}
