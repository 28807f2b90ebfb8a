// Stand-in for DevExpress.XtraBars.Ribbon.GalleryItemGroup: a captioned group of gallery items.
using System.Collections.Generic;

namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryItemGroup
    {
        public GalleryItemGroup()
        {
            Items = new List<GalleryItem>();
            Visible = true;
        }

        public string Caption { get; set; }

        public bool Visible { get; set; }

        public List<GalleryItem> Items { get; private set; }
    }
}
