// Stand-in for Infragistics.Win.ImageBackgroundStyle: how an appearance's background image fills its part.

namespace Infragistics.Win
{
    public enum ImageBackgroundStyle
    {
        Default,
        Centered,
        Stretched,
        Tiled
    }
}
