namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscCombInfo 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("C2E8A806-A747-45FF-A895-0E4603666170")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface ICscCombInfo {
      
      #region Functions
      /// <summary>
      /// get_StartY HRESULT get_StartY([in] long Index,[out] long* pStart)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] long*</returns>
      [SpecialName]
      [DispId(4)]
      int get_StartY(int Index);

      /// <summary>
      /// get_Width HRESULT get_Width([in] long Index,[out] long* pWidth)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] long*</returns>
      [SpecialName]
      [DispId(5)]
      int get_Width(int Index);

      /// <summary>
      /// get_Tag HRESULT get_Tag([in] long Index,[out] long* pVal)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <returns>[out, retval] long*</returns>
      [SpecialName]
      [DispId(6)]
      int get_Tag(int Index);

      /// <summary>
      /// set_Tag HRESULT set_Tag([in] long Index,[in] long pVal)
      /// </summary>
      /// <param name="Index">[in] long</param>
      /// <param name="pVal">[in] long</param>
      [SpecialName]
      [DispId(6)]
      void set_Tag(int Index,
                   [In] int pVal);
      #endregion
    }
}
