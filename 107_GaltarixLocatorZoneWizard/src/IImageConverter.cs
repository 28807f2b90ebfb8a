/*
 * Declares the conversion of an ICscImage into a WPF ImageSource for display.
 */
using Galtarix.Cascade.Forms;
using Galtarix.Cascade.Image;
using System.Windows.Media;

namespace Galtarix.Locator.ZoneWizard
{
    public interface IImageConverter
    {
        ImageSource GetImageSource(ICscImage image);
    }
}
