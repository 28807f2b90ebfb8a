/*
 * Clustering basis: none is 0, then layout, content, or a combination of both.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscClusteringMethodType
    {
        NONE = 0,
        LAYOUT,
        CONTENT,
        COMBINATION
    }
}
