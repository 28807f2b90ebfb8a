// Stand-in for DevExpress.XtraBars.Ribbon.Gallery.GalleryControlGallery: the gallery of a gallery
// control.

namespace DevExpress.XtraBars.Ribbon.Gallery
{
    public class GalleryControlGallery : RibbonGallery
    {
    }
}
