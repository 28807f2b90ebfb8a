namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscCDocSourceFiles 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("3AD7BE35-C634-4B60-821E-CB202BC8A32A")]
    [TypeLibType((TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface ICscCDocSourceFiles {
      
      #region Functions
      /// <summary>
      /// _InsertText HRESULT _InsertText([in] BSTR Text,[in] long Index)
      /// </summary>
      /// <param name="Text">[in] BSTR</param>
      /// <param name="Index">[in] long</param>
      [TypeLibFunc(TypeLibFuncFlags.FHidden)]
      [DispId(4)]
      void _InsertText([In, MarshalAs(UnmanagedType.BStr)] string Text,
                       [In] int Index);

      /// <summary>
      /// _InsertFile HRESULT _InsertFile([in] BSTR Filename,[in] BSTR FileType,[in] long Index)
      /// </summary>
      /// <param name="Filename">[in] BSTR</param>
      /// <param name="FileType">[in] BSTR</param>
      /// <param name="Index">[in] long</param>
      [TypeLibFunc(TypeLibFuncFlags.FHidden)]
      [DispId(3)]
      void _InsertFile([In, MarshalAs(UnmanagedType.BStr)] string Filename,
                       [In, MarshalAs(UnmanagedType.BStr)] string FileType,
                       [In] int Index);

      /// <summary>
      /// AppendText HRESULT AppendText([in] BSTR Text)
      /// </summary>
      /// <param name="Text">[in] BSTR</param>
      [DispId(2)]
      void AppendText([In, MarshalAs(UnmanagedType.BStr)] string Text);

      /// <summary>
      /// Get HRESULT Get([in] long Index,[out] ICscCDocSourceFile** SourceFile)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] ICscCDocSourceFile*</returns>
      [IndexerName("ItemByIndex")]
      [DispId(0)]
      ICscCDocSourceFile this[[In] int Index] {
        // IndexerName exposes this indexer to .NET as ItemByIndex, and DispId 0 makes it the
        // default member, so late-bound callers can write files(i) without naming it. The returned
        // interface comes back as a runtime callable wrapper, which keeps the COM object alive
        // while it is held.
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0)]
        get;
      }

      /// <summary>
      /// Move HRESULT Move([in] long FromIndex,[in] long ToIndex)
      /// </summary>
      /// <param name="FromIndex">[in] long</param>
      /// <param name="ToIndex">[in] long</param>
      [DispId(5)]
      void Move([In] int FromIndex,
                [In] int ToIndex);

      /// <summary>
      /// Remove HRESULT Remove([in] long Index)
      /// </summary>
      /// <param name="Index">[in] long</param>
      [DispId(6)]
      void Remove([In] int Index);

      /// <summary>
      /// AppendFile HRESULT AppendFile([in] BSTR Filename,[in] BSTR FileType,[out] LONG* PageCount)
      /// </summary>
      /// <param name="Filename">[in] BSTR</param>
      /// <param name="FileType">[in] BSTR</param>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(1)]
      int AppendFile([In, MarshalAs(UnmanagedType.BStr)] string Filename,
                     [In, MarshalAs(UnmanagedType.BStr)] string FileType);

      /// <summary>
      /// Count HRESULT Count([out] long* pnCount)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(7)]
      int Count {
        // No setter is declared, so the count can't be assigned from .NET. Read it again after
        // calls that change the list rather than caching it.
        [DispId(7)]
        get;
      }

      /// <summary>
      /// Clear HRESULT Clear()
      /// </summary>
      [DispId(8)]
      void Clear();
      #endregion
    }
}
