// Stand-in for DevExpress.XtraBars.Ribbon.InplaceGalleryEventArgs: the drop-down gallery to fill.
using System;

namespace DevExpress.XtraBars.Ribbon
{
    public class InplaceGalleryEventArgs : EventArgs
    {
        public InplaceGalleryEventArgs(InDropDownGallery popupGallery)
        {
            PopupGallery = popupGallery;
        }

        public InDropDownGallery PopupGallery { get; private set; }
    }
}
