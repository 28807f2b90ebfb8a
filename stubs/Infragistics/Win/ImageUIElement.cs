// Stand-in for Infragistics.Win.ImageUIElement: a drawn part that shows an image.
using System.Drawing;

namespace Infragistics.Win
{
    public class ImageUIElement : UIElement
    {
        public ImageUIElement(UIElement parent, Rectangle rect, Image image) : base(parent, rect)
        {
            Image = image;
        }

        public Image Image { get; }
    }
}
