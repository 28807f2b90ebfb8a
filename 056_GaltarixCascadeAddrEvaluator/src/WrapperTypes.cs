// Wrapper types of this type library that callers or the library's own files use and that no file of the first
// commit holds, written from the files beside them: the coclass interface (the Guid and interfaces of its ...Class),
// the ..._Event interface (from the event provider and the source interface), and the properties that the
// address evaluator's dialogs (058) use, added to the I... interface and the ...Class.
namespace Galtarix.Cascade.AddrEvaluator
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("5B997F85-C44E-403E-AF07-A513B9406C94"), CoClass(typeof(CscAddressEvaluatorClass))]
    public partial interface CscAddressEvaluator : ICscAddressEvaluator, _ICscAddressEvaluatorEvents_Event
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public partial interface _ICscAddressEvaluatorEvents_Event
    {
        event _ICscAddressEvaluatorEvents_OnImportDatabaseEventHandler OnImportDatabase;
    }

    internal sealed partial class _ICscAddressEvaluatorEvents_EventProvider
    {
        event _ICscAddressEvaluatorEvents_OnImportDatabaseEventHandler _ICscAddressEvaluatorEvents_Event.OnImportDatabase
        {
            add { add_OnImportDatabase(value); }
            remove { remove_OnImportDatabase(value); }
        }
    }

    public partial interface ICscAddressEvaluator
    {
        [DispId(142)]
        string ZipCode { [DispId(142), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(142), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(143)]
        string CityName { [DispId(143), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(143), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(144)]
        string StreetNumber { [DispId(144), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(144), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(145)]
        int NumberOfDBFields { [DispId(145), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(146)]
        string DelimiterChars { [DispId(146), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(146), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(147)]
        bool FirstLineIsCaption { [DispId(147), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(147), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(148)]
        bool IgnoreCase { [DispId(148), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(148), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(149)]
        string DatabaseName { [DispId(149), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(149), MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(150)]
        double MinimumThresholdForNumericField { [DispId(150), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(150), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(151)]
        double MinimumThresholdForOtherTextField { [DispId(151), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(151), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(152)]
        int SubstitutionPairCount { [DispId(152), MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    public partial class CscAddressEvaluatorClass
    {
        public virtual extern event _ICscAddressEvaluatorEvents_OnImportDatabaseEventHandler OnImportDatabase;

        [DispId(142)]
        public virtual extern string ZipCode { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(143)]
        public virtual extern string CityName { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(144)]
        public virtual extern string StreetNumber { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(145)]
        public virtual extern int NumberOfDBFields { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(146)]
        public virtual extern string DelimiterChars { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(147)]
        public virtual extern bool FirstLineIsCaption { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(148)]
        public virtual extern bool IgnoreCase { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(149)]
        public virtual extern string DatabaseName { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(150)]
        public virtual extern double MinimumThresholdForNumericField { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(151)]
        public virtual extern double MinimumThresholdForOtherTextField { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [DispId(152)]
        public virtual extern int SubstitutionPairCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }
}
