// Stand-in for DevExpress.XtraBars.RibbonGalleryBarItem: a gallery of items shown in a ribbon group.
// The ribbon shows it as a button whose drop-down is the gallery: opening raises
// GalleryInitDropDownGallery to fill the drop-down, picking an entry raises GalleryItemClick.
using DevExpress.XtraBars.Ribbon;

namespace DevExpress.XtraBars
{
    public class RibbonGalleryBarItem : BarItem
    {
        public RibbonGalleryBarItem()
        {
            Gallery = new RibbonGallery();
        }

        public RibbonGallery Gallery { get; private set; }

        public event InplaceGalleryEventHandler GalleryInitDropDownGallery;

        public event GalleryItemClickEventHandler GalleryItemClick;

        /// <summary>
        /// The drop-down gallery as the item's handler fills it.
        /// </summary>
        internal InDropDownGallery CreateDropDownGallery()
        {
            InDropDownGallery popup = new InDropDownGallery();
            if (GalleryInitDropDownGallery != null)
            {
                GalleryInitDropDownGallery(this, new InplaceGalleryEventArgs(popup));
            }
            else
            {
                popup.CreateFrom(Gallery);
            }
            return popup;
        }

        internal void RaiseGalleryItemClick(GalleryItem item)
        {
            if (Enabled && GalleryItemClick != null)
            {
                GalleryItemClick(this, new GalleryItemClickEventArgs(item));
            }
        }
    }
}
