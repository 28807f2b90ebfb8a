// Stand-in for DevExpress.XtraBars.Ribbon.InDropDownGallery: the drop-down copy of a ribbon gallery and
// how it is shown.
using System.Drawing;

namespace DevExpress.XtraBars.Ribbon
{
    public class InDropDownGallery : RibbonGallery
    {
        public bool AllowFilter { get; set; }

        public bool ShowItemText { get; set; }

        public bool ShowGroupCaption { get; set; }

        public bool AllowHoverImages { get; set; }

        public int ColumnCount { get; set; }

        public Size ImageSize { get; set; }

        /// <summary>
        /// Copies the groups and items of a gallery, so the drop-down can change them without
        /// touching the original.
        /// </summary>
        public void CreateFrom(RibbonGallery gallery)
        {
            Groups.Clear();
            foreach (GalleryItemGroup group in gallery.Groups)
            {
                GalleryItemGroup copy = new GalleryItemGroup { Caption = group.Caption, Visible = group.Visible };
                foreach (GalleryItem item in group.Items)
                {
                    copy.Items.Add(new GalleryItem { Caption = item.Caption, Hint = item.Hint, Image = item.Image, HoverImage = item.HoverImage });
                }
                Groups.Add(copy);
            }
        }
    }
}
