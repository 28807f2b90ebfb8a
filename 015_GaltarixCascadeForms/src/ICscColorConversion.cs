namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscColorConversion 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("B8735B3A-5EB7-43A0-BB68-40548A29DE3F")]
    [TypeLibType((TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface ICscColorConversion {
      
      #region Functions
      /// <summary>
      /// get_ContrastSensitivity HRESULT get_ContrastSensitivity([out] long* plValue)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(1)]
      int ContrastSensitivity {
        // Both accessors carry DispId 1 so IDispatch pairs get and put on one property. This
        // declaration checks no range; the 32-bit value goes to the engine as given.
        [DispId(1)]
        get;

        [DispId(1)]
        [param: In]
        set;
      }

      /// <summary>
      /// get_NoiseSensitivity HRESULT get_NoiseSensitivity([out] long* plValue)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(2)]
      int NoiseSensitivity {
        [DispId(2)]
        get;

        [DispId(2)]
        [param: In]
        set;
      }
      #endregion
    }
}
