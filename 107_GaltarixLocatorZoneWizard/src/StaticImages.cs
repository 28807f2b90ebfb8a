namespace Galtarix.Locator.ZoneWizard
{
  using System;
  using System.Windows.Media;
  using System.Windows.Media.Imaging;

  /// <summary>
  /// Contains generally applicable image resources.
  /// </summary>
  public static class StaticImages
  {
    #region Member
    /// <summary>
    /// Shared by every caller once created, so it must not be modified after creation.
    /// </summary>
    private static ImageSource _errorImage;
    #endregion

    /// <summary>
    /// Returns a <see cref="ImageSource"/> of the error image.
    /// </summary>
    /// <returns>A <see cref="ImageSource"/> of the error state image.</returns>
    public static ImageSource GetErrorStateImage()
    {
      // Built on the first request; later calls return the same instance.
      if (_errorImage == null)
      {
        _errorImage = CreateBitmapImageWithUri("pack://application:,,,/Galtarix.Locator.ZoneWizard;component/Resources/document-missing.png");
      }

      return _errorImage;
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="BitmapImage"/> class with the given <see cref="Uri"/>.
    /// </summary>
    /// <param name="uri">The URI of the image.</param>
    /// <returns>The <see cref="BitmapImage"/> initialize with the given <see cref="Uri"/>.</returns>
    private static BitmapImage CreateBitmapImageWithUri(string uri)
    {
      var bitmapImage = new BitmapImage();
      bitmapImage.BeginInit();
      bitmapImage.UriSource = new Uri(uri, UriKind.RelativeOrAbsolute);
      // OnLoad decodes the image inside EndInit, so the resource stream is not held open. A
      // missing resource fails here rather than at first render.
      bitmapImage.CacheOption = BitmapCacheOption.OnLoad;
      bitmapImage.EndInit();
      // Freezing makes the bitmap immutable and usable from any thread, which a shared static
      // instance needs.
      bitmapImage.Freeze(); // saves memory
      return bitmapImage;
    }
  }
}
