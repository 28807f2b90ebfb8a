namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscFieldDetection 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("BF5633C3-D40D-4DDE-B946-285024733FDE")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public partial interface ICscFieldDetection {
      
      #region Functions
      /// <summary>
      /// SetReferenceImage HRESULT SetReferenceImage([in] ICscImage* pImage)
      /// </summary>
      /// <param name="pImage">[in] ICscImage*</param>
      /// <param name="OCRFilename">[in] BSTR</param>
      [DispId(1)]
      void SetReferenceImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage,
                             [MarshalAs(UnmanagedType.BStr)] string OCRFilename);

      /// <summary>
      /// AddSampleImage HRESULT AddSampleImage([in] ICscImage* pImage)
      /// </summary>
      /// <param name="pImage">[in] ICscImage*</param>
      /// <param name="OCRFilename">[in] BSTR</param>
      [DispId(2)]
      void AddSampleImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage,
                          [MarshalAs(UnmanagedType.BStr)] string OCRFilename);

      /// <summary>
      /// get_SampleOCRResult HRESULT get_SampleOCRResult([in] long Index,[out] BSTR* pbsFilename)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] BSTR*</returns>
      [SpecialName]
      [DispId(7)]
      [return: MarshalAs(UnmanagedType.BStr)]
      string get_SampleOCRResult(int Index);

      /// <summary>
      /// Clear HRESULT Clear()
      /// </summary>
      [DispId(8)]
      void Clear();

      /// <summary>
      /// DetectFields HRESULT DetectFields()
      /// </summary>
      [DispId(9)]
      void DetectFields();

      /// <summary>
      /// GetField HRESULT GetField([in] long Index,[out] ICscFieldInfo** ppField)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] ICscFieldInfo**</returns>
      [DispId(11)]
      [return: MarshalAs(UnmanagedType.Interface)]
      CscFieldInfo GetField(int Index);

      /// <summary>
      /// AddField HRESULT AddField([in] ICscFieldInfo* pField)
      /// </summary>
      /// <param name="pFieldInfo">[in] ICscFieldInfo*</param>
      [DispId(16)]
      void AddField([MarshalAs(UnmanagedType.Interface)] CscFieldInfo pFieldInfo);

      /// <summary>
      /// UpdateField HRESULT UpdateField([in] long Index,[in] ICscFieldInfo* pField)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <param name="pFieldInfo">[in] ICscFieldInfo*</param>
      [DispId(17)]
      void UpdateField(int Index,
                       [MarshalAs(UnmanagedType.Interface)] CscFieldInfo pFieldInfo);

      /// <summary>
      /// DeleteField HRESULT DeleteField([in] long Index)
      /// </summary>
      /// <param name="Index">[in] long</param>
      [DispId(18)]
      void DeleteField(int Index);

      /// <summary>
      /// SortFields HRESULT SortFields()
      /// </summary>
      [DispId(19)]
      void SortFields();

      /// <summary>
      /// SetRectangle HRESULT SetRectangle([in] long Left,[in] long Top,[in] long Width,[in] long Height)
      /// </summary>
      /// <param name="Left">[in] long</param>
      /// <param name="Top">[in] long</param>
      /// <param name="Width">[in] long</param>
      /// <param name="Height">[in] long</param>
      [DispId(20)]
      void SetRectangle(int Left,
                        int Top,
                        int Width,
                        int Height);

      /// <summary>
      /// DetectLabels HRESULT DetectLabels()
      /// </summary>
      [DispId(21)]
      void DetectLabels();

      /// <summary>
      /// GetDebugInfo HRESULT GetDebugInfo([out] long* pDebugInfo)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(27)]
      [return: MarshalAs(UnmanagedType.Interface)]
      CscDebugInfo GetDebugInfo();

      /// <summary>
      /// SetPattern HRESULT SetPattern([in] ICscImage* pImage)
      /// </summary>
      /// <param name="pImage">[in] ICscImage*</param>
      [DispId(29)]
      void SetPattern([MarshalAs(UnmanagedType.Interface)] ICscImage pImage,
                      int Left,
                      int Top,
                      int Width,
                      int Height);

      /// <summary>
      /// DetectPatterns HRESULT DetectPatterns([in] ICscImage* pImage)
      /// </summary>
      /// <param name="pImage">[in] ICscImage*</param>
      [DispId(30)]
      void DetectPatterns([MarshalAs(UnmanagedType.Interface)] ICscImage pImage,
                          int Left,
                          int Top,
                          int Width,
                          int Height);
      #endregion
    }
}
