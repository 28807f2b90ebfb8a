// Wrapper types of this type library that its own files use and that no file of the first commit holds, written
// from the files beside them: coclass interfaces (the Guid and interfaces of their ...Class), the ..._Events source
// interface (from the sink helper and the event provider's connection point), and the events of the ...Class.
namespace Galtarix.Cascade.InfoDiscovery
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("AF4CB2DF-0293-433C-9FC4-D2ACDD54B259"), CoClass(typeof(CscInformationDiscoveryClass))]
    public partial interface CscInformationDiscovery : ICscInformationDiscovery, _ICscInformationDiscoveryEvents_Event
    {
    }

    [ComImport, Guid("DB68DB76-FC74-4B15-8C7D-8FEA6B47C894"), CoClass(typeof(CscInformationDiscoverySettingsClass))]
    public partial interface CscInformationDiscoverySettings : ICscInformationDiscoverySettings
    {
    }

    [ComImport, Guid("07E1E9B1-62CD-4D50-8B70-76B9A9FAC563"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public partial interface _ICscInformationDiscoveryEvents
    {
        [DispId(1)]
        void OnProgress(int progress, int total, [MarshalAs(UnmanagedType.BStr)] string message, bool done, ref bool cancel);
        [DispId(2)]
        void OnPerformOCR([MarshalAs(UnmanagedType.Interface)] ICscXDocument document);
    }

    public partial class CscInformationDiscoveryClass
    {
        public virtual extern event _ICscInformationDiscoveryEvents_OnProgressEventHandler OnProgress;

        public virtual extern event _ICscInformationDiscoveryEvents_OnPerformOCREventHandler OnPerformOCR;
    }
}
