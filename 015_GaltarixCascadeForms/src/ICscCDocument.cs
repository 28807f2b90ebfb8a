namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscCDocument 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("06842852-5EF6-4A85-9DEB-7C327C832F9E")]
    [TypeLibType((TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface ICscCDocument {
      
      #region Functions
      /// <summary>
      /// Load HRESULT Load([in] BSTR Filename)
      /// </summary>
      /// <param name="Filename">[in] BSTR</param>
      [DispId(1)]
      void Load([In, MarshalAs(UnmanagedType.BStr)] string Filename);

      /// <summary>
      /// Save HRESULT Save([in] BSTR Filename)
      /// </summary>
      /// <param name="Filename">[in] BSTR</param>
      [DispId(2)]
      void Save([In, MarshalAs(UnmanagedType.BStr)] string Filename);

      /// <summary>
      /// get_SourceFiles HRESULT get_SourceFiles([out] ICscCDocSourceFiles** pSourceFiles)
      /// </summary>
      /// <returns>[out, retval] ICscCDocSourceFiles*</returns>
      [DispId(3)]
      ICscCDocSourceFiles SourceFiles {
        // The list comes back as an interface pointer wrapped for .NET. There is no setter, so the
        // list object can be used but not replaced.
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(3)]
        get;
      }

      /// <summary>
      /// get_Pages HRESULT get_Pages([out] ICscCDocPages** pPages)
      /// </summary>
      /// <returns>[out, retval] ICscCDocPages*</returns>
      [DispId(4)]
      ICscCDocPages Pages {
        // Like SourceFiles, this is read-only: callers work through the returned pages object and
        // can't assign a different one.
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(4)]
        get;
      }

      /// <summary>
      /// get_xml HRESULT get_xml([out] BSTR* pXML)
      /// </summary>
      /// <returns>[out, retval] BSTR*</returns>
      [DispId(5)]
      string xml {
        // The getter and setter share DispId 5. IDispatch tells them apart by property-get versus
        // property-put, so both ids must stay equal.
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(5)]
        get;

        // The value is marshaled as a BSTR, so a .NET null string arrives as a null BSTR.
        [DispId(5)]
        [param: In, MarshalAs(UnmanagedType.BStr)]
        set;
      }

      /// <summary>
      /// UnloadImages HRESULT UnloadImages()
      /// </summary>
      [DispId(6)]
      void UnloadImages();

      /// <summary>
      /// FileTimeModified HRESULT FileTimeModified([out] LONG*)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(7)]
      bool FileTimeModified();

      /// <summary>
      /// ReplaceSourceFile HRESULT ReplaceSourceFile([in] BSTR path,[in] BSTR FileType,[in] long PageIndex,[in] long PageOffsetInMulitTIFF)
      /// </summary>
      /// <param name="path">[in] BSTR</param>
      /// <param name="FileType">[in] BSTR</param>
      /// <param name="PageIndex">[in] long</param>
      /// <param name="PageOffsetInMulitTIFF">[in] long</param>
      [TypeLibFunc(TypeLibFuncFlags.FHidden)]
      [DispId(8)]
      void ReplaceSourceFile([In, MarshalAs(UnmanagedType.BStr)] string path,
                             [In, MarshalAs(UnmanagedType.BStr)] string FileType,
                             [In] int PageIndex,
                             [In] int PageOffsetInMulitTIFF);

      /// <summary>
      /// get_ReadOnly HRESULT get_ReadOnly([out] LONG*)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(9)]
      bool ReadOnly {
        // Get and set both use DispId 9. Changing one without the other breaks late-bound access
        // to this property.
        [DispId(9)]
        get;

        [DispId(9)]
        [param: In]
        set;
      }
      #endregion
    }
}
