/*
 * Defines result type codes as single-bit values and adds alias groups that map onto the same
 * bits, so code using different names shares one numbering. Every member except the Unknown zero
 * value is a power of two, with no bit reused under a different meaning. Values can therefore be
 * combined with bitwise OR and tested with AND.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscResultType
    {
        CscResultTypeChildOverrulesParent = 0x400,
        CscResultTypeDefault = 0x40,
        CscResultTypeFinalResult = 1,
        CscResultTypeFirstPage = 0x1000,
        CscResultTypeLastPage = 0x4000,
        CscResultTypeLocalNo = 4,
        CscResultTypeLocalValid = 0x10,
        CscResultTypeLocalYes = 8,
        CscResultTypeMiddlePage = 0x2000,
        CscResultTypeParentRepChilds = 0x200,
        CscResultTypePropagatedNo = 0x80,
        CscResultTypeReclassification = 0x800,
        CscResultTypeRedirected = 0x20,
        CscResultTypeSubtree = 0x100,
        /// <summary>
        /// Zero sets no bit, so a combined value equals Unknown only when no flag is present.
        /// </summary>
        CscResultTypeUnknown = 0,
        CscResultTypeWeighted = 2,
        // Further names that callers use.
        csResFinal = CscResultTypeFinalResult,
        csResLNo = CscResultTypeLocalNo,
        csResYes = CscResultTypeLocalYes,
        CSCRESULT_TYPE_VALID = CscResultTypeLocalValid,
        csResRedirect = CscResultTypeRedirected,
        csResDefault = CscResultTypeDefault,
        csResPNo = CscResultTypePropagatedNo,
        csResSubtree = CscResultTypeSubtree,
        csResWinsParent = CscResultTypeParentRepChilds,
        csResWinsChild = CscResultTypeChildOverrulesParent,
        /// <summary>
        /// Unlike the other aliases this one has no primary member; its value 0x8000 is the next
        /// bit above CscResultTypeLastPage at 0x4000.
        /// </summary>
        csResSubRedirect = 32768,
        // Further names that the designer (119) uses.
        cscResAttributeReclassification = CscResultTypeReclassification,
        cscResAttributeRedirection = CscResultTypeRedirected,
        cscResAttributeDefault = CscResultTypeDefault,
        cscResAttributeSubtree = CscResultTypeSubtree,
        cscResAttributeChildOverrulesParent = CscResultTypeChildOverrulesParent,
        cscResAttributeParentRepresentsCompetingChildren = CscResultTypeParentRepChilds,
        cscResAttributeLocalConstraint = CscResultTypeLocalNo,
        cscResAttributeSpreadConstraint = CscResultTypePropagatedNo
    }
}
