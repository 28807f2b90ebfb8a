// Stand-in for Infragistics.Win.UltraWinMaskedEdit.MaskMode: how a masked text is read (the stand-in's cells
// have no input mask, so every mode gives the cell's text).

namespace Infragistics.Win.UltraWinMaskedEdit
{
    public enum MaskMode
    {
        Raw,
        IncludeLiterals,
        IncludePromptChars,
        IncludeBoth
    }
}
