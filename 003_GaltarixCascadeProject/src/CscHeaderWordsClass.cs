/*
 * Wraps a creatable COM class that holds header words; Add, Clear and Remove are extern, so the
 * runtime forwards each call to the COM object and a failing HRESULT comes back as an exception.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport()]
    [Guid("3B359195-9F1E-410C-80FB-56C1F5CFCD2E")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscHeaderWordsClass : ICscHeaderWords, CscHeaderWords {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Add([In] [MarshalAs(UnmanagedType.BStr)] string HeaderWord);
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Removes by position, unlike Add, which takes the word itself as a BSTR string.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove([In] int Index);
    }
}
