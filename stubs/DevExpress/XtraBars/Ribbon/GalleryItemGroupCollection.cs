// Stand-in for DevExpress.XtraBars.Ribbon.GalleryItemGroupCollection: the groups of a gallery.
using System.Collections.Generic;

namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryItemGroupCollection : List<GalleryItemGroup>
    {
    }
}
