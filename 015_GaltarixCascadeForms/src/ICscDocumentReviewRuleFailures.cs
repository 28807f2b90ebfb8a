namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscDocumentReviewRuleFailures 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("2CCA974E-8A8D-44F8-AE16-F92AF709E26E")]
    [TypeLibType((TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface ICscDocumentReviewRuleFailures {
      
      #region Functions
      /// <summary>
      /// Get HRESULT Get([in] long Index,[out, retval] BSTR* pDocumentName)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] BSTR*</returns>
      [IndexerName("ItemByIndex")]
      [DispId(0)]
      string this[[In] int Index] {
        // DispId 0 makes this indexer the default member, and IndexerName exposes it to .NET as
        // ItemByIndex. Each entry comes back as a BSTR marshaled into a .NET string.
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0)]
        get;
      }

      /// <summary>
      /// Add HRESULT Add([in] BSTR Description, [in] LONG AllowConfirm)
      /// </summary>
      /// <param name="Description">[in] BSTR</param>
      /// <param name="ConfirmAllowed">[in] LONG</param>
      [DispId(1)]
      void Add([In, MarshalAs(UnmanagedType.BStr)] string Description,
               [In] bool ConfirmAllowed);

      /// <summary>
      /// Remove HRESULT Remove([in] long Index)
      /// </summary>
      /// <param name="Index">[in] long</param>
      [DispId(2)]
      void Remove([In] int Index);

      /// <summary>
      /// Count HRESULT Count([out] long* pnCount)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(4)]
      int Count {
        // Read-only. Re-read it after changing the collection rather than caching it.
        [DispId(4)]
        get;
      }

      /// <summary>
      /// Clear HRESULT Clear()
      /// </summary>
      [DispId(5)]
      void Clear();
      #endregion
    }
}
