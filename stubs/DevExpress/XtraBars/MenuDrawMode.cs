// Stand-in for DevExpress.XtraBars.MenuDrawMode.

namespace DevExpress.XtraBars
{
    public enum MenuDrawMode
    {
        Default,
        SmallImagesText,
        LargeImagesText
    }
}
