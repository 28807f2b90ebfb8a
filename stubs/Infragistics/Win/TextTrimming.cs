// Stand-in for Infragistics.Win.TextTrimming: how text that does not fit is cut.

namespace Infragistics.Win
{
    public enum TextTrimming
    {
        Default,
        None,
        Character,
        Word,
        EllipsisCharacter,
        EllipsisWord,
        EllipsisPath
    }
}
