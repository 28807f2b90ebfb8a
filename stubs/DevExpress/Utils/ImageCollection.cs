// Stand-in for DevExpress.Utils.ImageCollection: images used by index (tree node icons, ribbon
// buttons), filled from a streamer. An index with no image gives null.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;

namespace DevExpress.Utils
{
    public class ImageCollection : Component, ISupportInitialize
    {
        public ImageCollection()
        {
            Images = new Images();
        }

        public ImageCollection(IContainer container)
            : this()
        {
            if (container != null)
            {
                container.Add(this);
            }
        }

        public ImageCollectionStreamer ImageStream
        {
            get
            {
                ImageCollectionStreamer streamer = new ImageCollectionStreamer();
                streamer.Images.AddRange(Images.List);
                return streamer;
            }
            set
            {
                Images.List.Clear();
                if (value != null)
                {
                    Images.List.AddRange(value.Images);
                }
            }
        }

        public Images Images { get; private set; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }
    }
}
