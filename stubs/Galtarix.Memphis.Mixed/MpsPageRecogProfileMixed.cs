// Stand-in for the native engine's mixed-print recognition type library wrapper (Galtarix.Memphis.Mixed), which
// no file of the suite holds: the mixed-print page profile, a recognition profile of the project's profile list
// that names the hand-print and the machine-print profile it combines. Only the members that callers use.
namespace Galtarix.Memphis.Mixed
{
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;

    [ComImport, Guid("5D3B8E21-7C4A-4F19-A6E2-9B0C3D7F1A85"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface MpsPageRecogProfileMixed : IMpsRecogProfile
    {
        [DispId(101)]
        int HandPrintProfileID { get; [param: In] set; }

        [DispId(102)]
        int MachinePrintProfileID { get; [param: In] set; }
    }
}
