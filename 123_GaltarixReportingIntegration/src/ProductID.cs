/*
 * Product codes, with Unknown as zero, so a default value reads as Unknown.
 */
namespace Galtarix.Reporting.Integration
{
    public enum ProductID
    {
        Unknown = 0,
        KC = 1,
        CEBPM = 2,
        KFS = 3,
        KTM = 4
    }
}
