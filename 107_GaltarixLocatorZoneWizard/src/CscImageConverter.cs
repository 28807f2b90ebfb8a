using System;
using System.Windows.Interop;
using System.Windows.Media.Imaging;
using Galtarix.Cascade.Forms;
using Galtarix.Cascade.Image;
using Galtarix.Locator.ZoneWizard.Properties;

namespace Galtarix.Locator.ZoneWizard
{
  /// <summary>
  /// Implements <see cref="IImageConverter"/> for CSC images.
  /// </summary>
  public class CscImageConverter : IImageConverter
  {
    #region IImageConverter members

    /// <summary>
    /// Converts the specified CSC image to an image source.
    /// </summary>
    /// <param name="image">The CSC image.</param>
    /// <returns>An image source.</returns>
    /// <remarks>This method returns a bitmap image.</remarks>
    public System.Windows.Media.ImageSource GetImageSource(ICscImage image)
    {
      // The HBITMAP is a GDI handle that must be released even when the conversion throws.
      IntPtr hBitmap = image.GetHbitmap();

      try
      {
        // CreateBitmapSourceFromHBitmap copies the pixels, so the handle can be deleted once it
        // returns.
        return Imaging.CreateBitmapSourceFromHBitmap(hBitmap, IntPtr.Zero, System.Windows.Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions());
      }
      finally
      {
        image.DeleteHbitmap(hBitmap);
      }
    }
    #endregion
  }
}
