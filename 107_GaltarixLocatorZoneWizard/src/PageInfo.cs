namespace Galtarix.Locator.ZoneWizard
{
  using Galtarix.Locator.Viewer;
  using System.Windows.Media;

  /// <summary>
  /// Represents the data of an individual page.
  /// </summary>
  public class PageInfo
  {
    /// <summary>
    /// Gets or sets the image of the page.
    /// </summary>
    /// <value>The image.</value>
    public ImageSource Image { get; set; }

    /// <summary>
    /// Gets or sets the index of the page.
    /// </summary>
    /// <value>The index.</value>
    public int PageIndex { get; set; }

    /// <summary>
    /// Gets or sets the resolution of the page image.
    /// </summary>
    /// <value> The resolution. </value>
    public Resolution Resolution { get; set; }
  }
}
