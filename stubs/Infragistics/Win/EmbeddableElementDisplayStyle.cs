// Stand-in for Infragistics.Win.EmbeddableElementDisplayStyle: the look an editor is drawn in.

namespace Infragistics.Win
{
    public enum EmbeddableElementDisplayStyle
    {
        Default,
        OfficeXP,
        VisualStudio2005
    }
}
