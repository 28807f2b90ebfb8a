// Stand-in for DevExpress.Utils.ImageCollectionStreamer: the images of an image collection as stored
// in a form's resources.
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.Utils
{
    public class ImageCollectionStreamer
    {
        public ImageCollectionStreamer()
        {
            Images = new List<Image>();
        }

        public List<Image> Images { get; private set; }
    }
}
