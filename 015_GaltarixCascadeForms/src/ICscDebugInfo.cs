namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscDebugInfo 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("32A90C12-1511-4298-97F6-CEB9CA719A59")]
    [TypeLibType((TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface ICscDebugInfo {
      
      #region Functions
      /// <summary>
      /// GetImageCount HRESULT GetImageCount([out] LONG*)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(1)]
      int GetImageCount();

      /// <summary>
      /// GetImage HRESULT GetImage([in] long,[out] ICscImage**)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] ICscImage**</returns>
      [DispId(2)]
      [return: MarshalAs(UnmanagedType.Interface)]
      ICscImage GetImage([In] int Index);

      /// <summary>
      /// GetImageName HRESULT GetImageName([in] long, [out] BSTR*)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] BSTR*</returns>
      [DispId(3)]
      [return: MarshalAs(UnmanagedType.BStr)]
      string GetImageName([In] int Index);

      /// <summary>
      /// GetXDocCount HRESULT GetXDocCount([out] LONG*)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(4)]
      int GetXDocCount();

      /// <summary>
      /// GetXDoc HRESULT GetXDoc([in] long,[out] ICscXDocument**)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] ICscXDocument**</returns>
      [DispId(5)]
      [return: MarshalAs(UnmanagedType.Interface)]
      ICscXDocument GetXDoc([In] int Index);

      /// <summary>
      /// GetXDocName HRESULT GetXDocName([in] long,[out] BSTR*)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] BSTR*</returns>
      [DispId(6)]
      [return: MarshalAs(UnmanagedType.BStr)]
      string GetXDocName([In] int Index);
      #endregion
    }
}
