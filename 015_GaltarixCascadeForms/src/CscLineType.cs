/*
 * Names four line styles, numbered 0 to 3 by position; SetLineParams and GetLineParams take one as
 * their first argument.
 */
namespace Galtarix.Cascade.Forms
{
    public enum CscLineType
    {
        CscLTUnknown,
        CscLTSolid,
        CscLTDotted,
        CscLTSlashed
    }
}
