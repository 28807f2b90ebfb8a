/*
 * Names line-pattern kinds as separate bit values from 1 to 0x80000, with 0 for none, -1 for all,
 * and aliases that reuse the first three values.
 */
namespace Galtarix.Cascade.Forms
{
    public enum CscLinePatternType
    {
        CscPTNone = 0,
        CscPTSingleHorzLine = 1,
        CscPTSingleVertLine = 2,
        CscPTCornerUpperLeft = 4,
        CscPTCornerLowerLeft = 8,
        CscPTCornerUpperRight = 0x10,
        CscPTCornerLowerRight = 0x20,
        CscPTCross = 0x40,
        CscPTTLeft = 0x80,
        CscPTTUpper = 0x100,
        CscPTTLower = 0x200,
        CscPTTRight = 0x400,
        /// <summary>
        /// -1 has every bit set, so it also covers the later bits; for example, CscPTAll &amp;
        /// CscHorzDashedLine equals 0x800.
        /// </summary>
        CscPTAll = -1,
        // Further names that the zone locator's structure anchors use: single lines and the strokes of a pattern.
        CscNoLine = CscPTNone,
        /// <summary>
        /// This shares value 1 with CscPTSingleHorzLine, so the two compare equal and ToString may
        /// return either name.
        /// </summary>
        CscHorzSolidLine = CscPTSingleHorzLine,
        CscVertSolidLine = CscPTSingleVertLine,
        CscHorzDashedLine = 0x800,
        CscVertDashedLine = 0x1000,
        CscBoxedLine = 0x2000,
        CscLTLongStroke = 0x4000,
        CscRTLongStroke = 0x8000,
        CscLTShortStroke = 0x10000,
        CscRTShortStroke = 0x20000,
        CscLTRTShortSlash = 0x40000,
        CscRTLTShortSlash = 0x80000
    }
}
