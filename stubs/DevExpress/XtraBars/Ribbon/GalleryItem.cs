// Stand-in for DevExpress.XtraBars.Ribbon.GalleryItem: an entry of a gallery with its images.
using System.Drawing;

namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryItem
    {
        public string Caption { get; set; }

        public string Hint { get; set; }

        public Image Image { get; set; }

        public Image HoverImage { get; set; }
    }
}
