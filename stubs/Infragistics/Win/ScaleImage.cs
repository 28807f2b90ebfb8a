// Stand-in for Infragistics.Win.ScaleImage: when a picture box scales its image; the plain PictureBox shows it as it is.

namespace Infragistics.Win
{
    public enum ScaleImage
    {
        Never,
        OnlyWhenNeeded,
        Always
    }
}
