/*
 * Lists five rounding modes, which take the implicit values 0 through 4 in declaration order. The
 * two alias groups below map one-to-one onto them, so for example cscRoundMode5Cents and crm005
 * both equal 1.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscRoundingMode
    {
        CscRoundingMode001,
        CscRoundingMode005,
        CscRoundingMode010,
        CscRoundingMode050,
        CscRoundingMode100,
        // Further names that callers use.
        cscRoundMode1Cent = CscRoundingMode001,
        cscRoundMode5Cents = CscRoundingMode005,
        cscRoundMode10Cents = CscRoundingMode010,
        cscRoundMode50Cents = CscRoundingMode050,
        cscRoundMode1Dollar = CscRoundingMode100,
        crm001 = CscRoundingMode001,
        crm005 = CscRoundingMode005,
        crm010 = CscRoundingMode010,
        crm050 = CscRoundingMode050,
        crm100 = CscRoundingMode100
    }
}
