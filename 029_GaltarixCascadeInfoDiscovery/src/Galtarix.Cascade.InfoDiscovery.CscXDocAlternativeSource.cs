/*
 * Alternative sources numbered 0 to 3: rules-based, specific, generic and database.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocAlternativeSource
    {
        CscASRulesBased = 0,
        CscASSpecific = 1,
        CscASGeneric = 2,
        CscASDatabase = 3
    }
}
