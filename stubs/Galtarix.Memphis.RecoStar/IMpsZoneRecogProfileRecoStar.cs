// Stand-in for the RecoStar engine's wrapper assembly Galtarix.Memphis.RecoStar (not in this tree): the zone
// recognition profile of that engine, which callers tell apart from FineReader's by its type.
namespace Galtarix.Memphis.RecoStar
{
    using System.Runtime.InteropServices;
    using Galtarix.Memphis.FR;

    [ComImport, Guid("2B7E0C5A-61D4-4F0E-9C1B-7A3E5D2C4B90"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IMpsZoneRecogProfileRecoStar : IMpsZoneRecogProfile
    {
    }
}
