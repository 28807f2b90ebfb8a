// Stand-in for DevExpress.XtraBars.Ribbon.GalleryItemClickEventHandler.

namespace DevExpress.XtraBars.Ribbon
{
    public delegate void GalleryItemClickEventHandler(object sender, GalleryItemClickEventArgs e);
}
