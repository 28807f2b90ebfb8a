namespace Galtarix.Cascade.Forms {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using VariantType = System.Runtime.InteropServices.VarEnum;
    
    
    /// <summary>
    /// Dispatch interface ICscFieldStatistic 
    /// Supports: IDispatch
    /// Event interface: None
    /// </summary>
    [ComImport()]
    [Guid("F8A5282B-D341-477A-8DBF-3AC33042A82B")]
    [TypeLibType((TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface ICscFieldStatistic {
      
      #region Functions
      /// <summary>
      /// get_FieldName HRESULT get_FieldName([out] BSTR* pVal)
      /// </summary>
      /// <returns>[out, retval] BSTR*</returns>
      [DispId(1)]
      string FieldName {
        // FieldName is the only read-only member of this interface; every other statistic has a
        // setter.
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(1)]
        get;
      }

      /// <summary>
      /// get_Keystrokes HRESULT get_Keystrokes([out] long* pVal)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(2)]
      int Keystrokes {
        // Each property's getter and setter share one DispId, which IDispatch needs in order to
        // pair the get and put.
        [DispId(2)]
        get;

        [DispId(2)]
        [param: In]
        set;
      }

      /// <summary>
      /// get_TimeSpan HRESULT get_TimeSpan([out] long* pVal)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(3)]
      int TimeSpan {
        // Despite its name this is a 32-bit integer, not a System.TimeSpan. Convert it explicitly
        // where a TimeSpan is needed.
        [DispId(3)]
        get;

        [DispId(3)]
        [param: In]
        set;
      }

      /// <summary>
      /// get_FullKeyMode HRESULT get_FullKeyMode([out] LONG* pVal)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(4)]
      bool FullKeyMode {
        [DispId(4)]
        get;

        [DispId(4)]
        [param: In]
        set;
      }

      /// <summary>
      /// get_CorrectConfidentChars HRESULT get_CorrectConfidentChars([out] long* pVal)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(5)]
      int CorrectConfidentChars {
        // The four character counters are separate writable integers. Nothing in this declaration
        // keeps them consistent with one another, so set them together.
        [DispId(5)]
        get;

        [DispId(5)]
        [param: In]
        set;
      }

      /// <summary>
      /// get_CorrectUnconfidentChars HRESULT get_CorrectUnconfidentChars([out] long* pVal)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(6)]
      int CorrectUnconfidentChars {
        [DispId(6)]
        get;

        [DispId(6)]
        [param: In]
        set;
      }

      /// <summary>
      /// get_IncorrectConfidentChars HRESULT get_IncorrectConfidentChars([out] long* pVal)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(7)]
      int IncorrectConfidentChars {
        [DispId(7)]
        get;

        [DispId(7)]
        [param: In]
        set;
      }

      /// <summary>
      /// get_IncorrectUnconfidentChars HRESULT get_IncorrectUnconfidentChars([out] long* pVal)
      /// </summary>
      /// <returns>[out, retval] long*</returns>
      [DispId(8)]
      int IncorrectUnconfidentChars {
        [DispId(8)]
        get;

        [DispId(8)]
        [param: In]
        set;
      }

      /// <summary>
      /// get_UserChanged HRESULT get_UserChanged([out] LONG* pVal)
      /// </summary>
      /// <returns>[out, retval] LONG*</returns>
      [DispId(9)]
      bool UserChanged {
        [DispId(9)]
        get;

        [DispId(9)]
        [param: In]
        set;
      }
      #endregion
    }
}
