// Stand-in for Infragistics.Win.ScaleImage: when a picture box scales its image to fit.

namespace Infragistics.Win
{
    public enum ScaleImage
    {
        Never,
        OnlyWhenNeeded,
        Always
    }
}
