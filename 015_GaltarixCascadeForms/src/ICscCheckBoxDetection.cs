namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscCheckBoxDetection 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("27DBE3FD-5890-4520-9FE7-721089EA2532")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface ICscCheckBoxDetection {
      
      #region Functions
      /// <summary>
      /// DetectCheckBoxes HRESULT DetectCheckBoxes([in] ICscImage* pImage,[in] BSTR XMLFilename,[in] long Left,[in] long Top,[in] long Width,[in] long Height)
      /// </summary>
      /// <param name="pImage">[in] ICscImage*</param>
      /// <param name="XMLFilename">[in] BSTR</param>
      /// <param name="Left">[in] long</param>
      /// <param name="Top">[in] long</param>
      /// <param name="Width">[in] long</param>
      /// <param name="Height">[in] long</param>
      [DispId(4)]
      void DetectCheckBoxes([MarshalAs(UnmanagedType.Interface)] ICscImage pImage,
                            [MarshalAs(UnmanagedType.BStr)] string XMLFilename,
                            int Left,
                            int Top,
                            int Width,
                            int Height);

      /// <summary>
      /// Clear HRESULT Clear()
      /// </summary>
      [DispId(5)]
      void Clear();

      /// <summary>
      /// GetCheckBox HRESULT GetCheckBox([in] long BoxNr,[out] VARIANT* pBoxInfo)
      /// </summary>
      /// <param name="BoxNr">[in] long</param>
      /// <returns>[out, retval] VARIANT*</returns>
      [DispId(6)]
      [return: MarshalAs(UnmanagedType.Interface)]
      CscBoxInfo GetCheckBox(int BoxNr);
      #endregion
    }
}
