/*
 * Origin of a property change: unknown is 0, script is 1, and processing is 2.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocPropertyChangesSource
    {
        CscXDocPropertyChangesSourceUnknown = 0,
        CscXDocPropertyChangesSourceScript = 1,
        CscXDocPropertyChangesSourceProcessing = 2
    }
}
