namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscDocumentReview 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("C78CFBC9-DBFD-479C-A352-3632B82DA202")]
    [TypeLibType((TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface ICscDocumentReview {
      
      #region Functions
      /// <summary>
      /// get_RuleFailures HRESULT get_RuleFailures([out] ICscDocumentReviewRuleFailures** pRuleFailures)
      /// </summary>
      /// <returns>[out, retval] ICscDocumentReviewRuleFailures*</returns>
      [DispId(1)]
      ICscDocumentReviewRuleFailures RuleFailures {
        // Failures are added, removed or cleared through the returned collection, since this
        // property has no setter.
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(1)]
        get;
      }

      /// <summary>
      /// get_IsProblem HRESULT get_IsProblem([out] LONG* pVal)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(2)]
      bool IsProblem {
        // Read-only from .NET. No set accessor is declared here, nor for ConfirmAllowed or
        // ForceValid.
        [DispId(2)]
        get;
      }

      /// <summary>
      /// get_Confirmed HRESULT get_Confirmed([out] LONG* pVal)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(3)]
      bool Confirmed {
        // This is the one writable property on this interface. Get and set share DispId 3 and must
        // keep it.
        [DispId(3)]
        get;

        [DispId(3)]
        [param: In]
        set;
      }

      /// <summary>
      /// get_ConfirmAllowed HRESULT get_ConfirmAllowed([out] LONG* pVal)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(4)]
      bool ConfirmAllowed {
        [DispId(4)]
        get;
      }

      /// <summary>
      /// get_ForceValid HRESULT get_ForceValid([out] LONG* pVal)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(5)]
      bool ForceValid {
        [DispId(5)]
        get;
      }

      /// <summary>
      /// MarkDocumentAsFailed HRESULT MarkDocumentAsFailed([in] BSTR ErrorMessage,[in] LONG AllowConfirm)
      /// </summary>
      /// <param name="ErrorMessage">[in] BSTR</param>
      /// <param name="AllowConfirm">[in] LONG</param>
      [DispId(6)]
      void MarkDocumentAsFailed([In, MarshalAs(UnmanagedType.BStr)] string ErrorMessage,
                                [In] bool AllowConfirm);
      #endregion
    }
}
