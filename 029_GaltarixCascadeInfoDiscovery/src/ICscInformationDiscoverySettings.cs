/*
 * Declares a COM-imported dual interface with two parameterless calls that return nothing, so any
 * effect they have stays inside the COM object.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("70865E55-71EF-46C6-9499-9152C549742B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscInformationDiscoverySettings
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
        void RankingMethodFarthestAveDistance();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(18)]
        void RankingMethodFarthestMinDistance();
    }
}
