/*
 * Declares the two ranking-method calls that the settings COM class implements.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public interface ICscInformationDiscoverySettings
    {
        void RankingMethodFarthestAveDistance();

        void RankingMethodFarthestMinDistance();

    }

}
