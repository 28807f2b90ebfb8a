/*
 * Cell content types numbered 0 to 4, with numeric first and any last.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscCellTemplateType
    {
        CscCTNumeric = 0,
        CscCTText,
        CscCTMixed,
        CscCTUnknown,
        CscCTAny
    }
}
