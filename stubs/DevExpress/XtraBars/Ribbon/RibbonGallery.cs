// Stand-in for the gallery of a DevExpress ribbon gallery item: its groups of items.

namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonGallery
    {
        public RibbonGallery()
        {
            Groups = new GalleryItemGroupCollection();
        }

        public GalleryItemGroupCollection Groups { get; private set; }
    }
}
