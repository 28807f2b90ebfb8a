/*
 * Declares the managed view of the address evaluator COM component: the dual ICscAddressEvaluator
 * interface and its base ICscExtractionMethod, the creatable coclass whose members are
 * runtime-implemented calls into the COM object, the dispatch-only event interface with its
 * matching handler delegate, and two enums passed as plain integers. Marshaling attributes fix how
 * strings (BSTR), string arrays (SAFEARRAY of BSTR) and return values cross the boundary. The
 * delegate has the same parameters as OnImportDatabase, so a sink can pass an event straight
 * through, including the by-ref cancel flag.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.AddrEvaluator {
    // Define the CSCDBFieldFormat enumeration.
    public enum CSCDBFieldFormat {
        /// <summary>
        /// These numbers are what MapColumn sends and GetMappedColumnID returns, so renumbering
        /// changes the format the COM side sees; for example, MapColumn(CSCDBFieldFormat.CITY, 3)
        /// sends format 1 for ID 3.
        /// </summary>
        ZIP = 0,
        CITY = 1,
        STREET = 2,
        TEXT = 3,
        NUMERIC = 4
    }

    // Define the CscExtractionFieldType enumeration.
    public enum CscExtractionFieldType {
        /// <summary>
        /// The explicit values are the integers marshaled across; keep them unchanged.
        /// </summary>
        CscFieldTypeEmpty = 0,
        CscFieldTypeSimpleField = 1,
        CscFieldTypeFieldGroup = 2,
        CscFieldTypeTable = 3
    }

    [ComImport]
    [Guid("83923E0D-A322-4C9F-8D9B-52361EDE6346")]
    [TypeLibType(TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscAddressEvaluator : ICscExtractionMethod {
        /// <summary>
        /// The base interface members are declared again, first, in the same order and with the
        /// same DispIds, because a COM import interface's vtable is laid out only from its own
        /// declared members. Reordering or dropping one shifts every later slot.
        /// </summary>
        [DispId(5)]
        bool SupportTraining(int SubFieldIndex);
        /// <summary>
        /// VariantBool marshals the result as a 2-byte VARIANT_BOOL. pErrorMessage is out-only, so
        /// nothing the caller holds is sent.
        /// </summary>
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool ValidateDefinition([MarshalAs(UnmanagedType.BStr), Out]out string pErrorMessage);
        [DispId(17)]
        int GetFeatureLicenseID();
        [DispId(18)]
        int GetInputLocatorCount([In]int SubFieldIndex);
        /// <summary>
        /// InputLocatorSubFieldName is ref, so it is sent as a BSTR and the component's value is
        /// copied back into it.
        /// </summary>
        [DispId(19)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetInputLocator([In]int SubFieldIndex, [In]int InputLocatorIndex, [MarshalAs(UnmanagedType.BStr)]ref string InputLocatorSubFieldName);
        [DispId(21)]
        bool SupportCharacterInfo();
        [DispId(22)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSubTypeName();
        [DispId(24)]
        bool SupportRules(int SubFieldIndex);
        [DispId(127)]
        void ImportDatabase([In, MarshalAs(UnmanagedType.BStr)]string strDBName);
        /// <summary>
        /// The getter and set_TextFields share DispId 128 and address the same property. The setter
        /// is a separate method because it takes the array by ref, which a C# property setter
        /// cannot express.
        /// </summary>
        [DispId(128)]
        string[] TextFields { [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] get; }
        [DispId(128)]
        void set_TextFields([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)]ref string[] Texts);
        [DispId(129)]
        string[] NumericFields { [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] get; }
        [DispId(129)]
        void set_NumericFields([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)]ref string[] Numbers);
        /// <summary>
        /// GetMappedColumnID reads back the format stored for an ID by this call.
        /// </summary>
        [DispId(131)]
        void MapColumn([In]CSCDBFieldFormat eFieldType, [In]int ID);
        /// <summary>
        /// Substitution pairs are addressed by index; pSearchText is ref (sent and returned), while
        /// pReplaceText is out (received only).
        /// </summary>
        [DispId(135)]
        void GetSubstitutionPair([In]int index, [MarshalAs(UnmanagedType.BStr)]ref string pSearchText, [MarshalAs(UnmanagedType.BStr), Out]out string pReplaceText);
        [DispId(136)]
        void UpdateSubstitutionPair([In]int index, [MarshalAs(UnmanagedType.BStr)]string SearchText, [MarshalAs(UnmanagedType.BStr)]string ReplaceText);
        [DispId(137)]
        void RemoveSubstitutionPair(int index);
        [DispId(138)]
        void AddSubstitutionPair([MarshalAs(UnmanagedType.BStr)]string SearchText, [MarshalAs(UnmanagedType.BStr)]string ReplaceText);
        [DispId(140)]
        string[] FieldNames { [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] get; }
        [DispId(140)]
        void set_FieldNames([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)]ref string[] FieldNames);
        [DispId(141)]
        void GetMappedColumnID([In]int ID, [Out]out CSCDBFieldFormat eFieldType);
    }

    /// <summary>
    /// Base extraction interface; its explicit I4 return attributes only restate the default 32-bit
    /// int marshaling.
    /// </summary>
    [ComImport]
    [Guid("8C892C4F-A374-47D1-A097-8A6CE5790CFC")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    [ComConversionLoss]
    public interface ICscExtractionMethod {
        [DispId(5)]
        bool SupportTraining(int SubFieldIndex);
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.VariantBool)]
        bool ValidateDefinition([MarshalAs(UnmanagedType.BStr), Out]out string pErrorMessage);
        [DispId(17)]
        [return: MarshalAs(UnmanagedType.I4)]
        int GetFeatureLicenseID();
        [DispId(18)]
        [return: MarshalAs(UnmanagedType.I4)]
        int GetInputLocatorCount([In]int SubFieldIndex);
        [DispId(19)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetInputLocator([In]int SubFieldIndex, [In]int InputLocatorIndex, [MarshalAs(UnmanagedType.BStr)]ref string InputLocatorSubFieldName);
        [DispId(21)]
        bool SupportCharacterInfo();
        [DispId(22)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSubTypeName();
        [DispId(24)]
        bool SupportRules(int SubFieldIndex);
    }

    [ComImport]
    [Guid("5B997F85-C44E-403E-AF07-A513B9406C94")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("Galtarix.Cascade.AddrEvaluator._ICscAddressEvaluatorEvents\0\0")]
    public partial class CscAddressEvaluatorClass : ICscAddressEvaluator, CscAddressEvaluator, _ICscAddressEvaluatorEvents_Event {
        /// <summary>
        /// InternalCall externs have no managed body; the runtime routes each call to the wrapped
        /// COM object, so these signatures must match the interface declarations above.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern bool SupportTraining(int SubFieldIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern bool ValidateDefinition([MarshalAs(UnmanagedType.BStr)]out string pErrorMessage);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        public virtual extern int GetFeatureLicenseID();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        public virtual extern int GetInputLocatorCount([In]int SubFieldIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetInputLocator([In]int SubFieldIndex, [In]int InputLocatorIndex, [MarshalAs(UnmanagedType.BStr)]ref string InputLocatorSubFieldName);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        public virtual extern bool SupportCharacterInfo();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSubTypeName();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        public virtual extern bool SupportRules(int SubFieldIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(127)]
        public virtual extern void ImportDatabase([In, MarshalAs(UnmanagedType.BStr)]string strDBName);
        /// <summary>
        /// The InternalCall attribute sits on the get accessor, since it applies to methods and not
        /// to the property itself.
        /// </summary>
        [DispId(128)]
        public virtual extern string[] TextFields { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] get; }
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(128)]
        public virtual extern void set_TextFields([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)]ref string[] Texts);
        [DispId(129)]
        public virtual extern string[] NumericFields { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] get; }
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(129)]
        public virtual extern void set_NumericFields([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)]ref string[] Numbers);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(131)]
        public virtual extern void MapColumn([In]CSCDBFieldFormat eFieldType, [In]int ID);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(135)]
        public virtual extern void GetSubstitutionPair([In]int index, [MarshalAs(UnmanagedType.BStr)]ref string pSearchText, [MarshalAs(UnmanagedType.BStr)]out string pReplaceText);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(136)]
        public virtual extern void UpdateSubstitutionPair([In]int index, [MarshalAs(UnmanagedType.BStr)]string SearchText, [MarshalAs(UnmanagedType.BStr)]string ReplaceText);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(137)]
        public virtual extern void RemoveSubstitutionPair(int index);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(138)]
        public virtual extern void AddSubstitutionPair([MarshalAs(UnmanagedType.BStr)]string SearchText, [MarshalAs(UnmanagedType.BStr)]string ReplaceText);
        [DispId(140)]
        public virtual extern string[] FieldNames { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] get; }
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(140)]
        public virtual extern void set_FieldNames([In, MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)]ref string[] FieldNames);
        /// <summary>
        /// Same DispId as GetMappedColumnID on the interface; the out enum comes back as its
        /// underlying integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(141)]
        public virtual extern void GetMappedColumnID([In]int ID, out CSCDBFieldFormat eFieldType);
    }

    /// <summary>
    /// This is a pure dispatch interface. The source fires OnImportDatabase through IDispatch by
    /// DispId 1, so that number, not member order, identifies the event.
    /// </summary>
    [ComImport]
    [Guid("8A7EFA6B-55B6-4F54-A803-9BF24B82BB6C")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _ICscAddressEvaluatorEvents {
        [DispId(1)]
        void OnImportDatabase([In] int LineIndex, ref Boolean pCancel);
    }

    /// <summary>
    /// Hidden from COM. Its parameters mirror OnImportDatabase, so a handler receives the index and
    /// can write back the cancel flag.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscAddressEvaluatorEvents_OnImportDatabaseEventHandler([In] int LineIndex, ref Boolean pCancel);

    /// <summary>
    /// Both fields sit at offset 0, making this a 4-byte union where writing one overwrites the
    /// other.
    /// </summary>
    [StructLayout(LayoutKind.Explicit, Pack=4, Size=4)]
    public struct __MIDL_IWinTypes_0009 {
        [FieldOffset(0)]
        public int hInproc;
        [FieldOffset(0)]
        public int hRemote;
    }

    /// <summary>
    /// Pack 4 places u right after the 4-byte fContext, giving 8 bytes in all.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack=4)]
    public struct _RemotableHandle {
        public int fContext;
        public __MIDL_IWinTypes_0009 u;
    }
} // namespace
