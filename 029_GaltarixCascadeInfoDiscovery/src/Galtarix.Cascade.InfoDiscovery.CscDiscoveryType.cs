/*
 * Discovery modes are numbered from 1, so no member has the value 0.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscDiscoveryType
    {
        DISCOVERY_RANDOM = 1,
        DISCOVERY_GROUP = 2,
        DISCOVERY_GRAPH_CLUSTER = 3
    }
}
