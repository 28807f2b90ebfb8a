// Stand-in for DevExpress.XtraBars.Ribbon.InplaceGalleryEventHandler.

namespace DevExpress.XtraBars.Ribbon
{
    public delegate void InplaceGalleryEventHandler(object sender, InplaceGalleryEventArgs e);
}
