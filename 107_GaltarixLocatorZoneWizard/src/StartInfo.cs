namespace Galtarix.Locator.ZoneWizard
{
  using Galtarix.Locator.Viewer;
  using Galtarix.Locator.ZoneWizard.Interfaces;
  using System.Windows.Media;

  /// <summary>
  /// Represents the information required to set up the Zone Wizard.
  /// </summary>
  public class StartInfo
  {
    /// <summary>
    /// Gets or sets the image.
    /// </summary>
    /// <value>The image.</value>
    public ImageSource Image { get; set; }

    /// <summary>
    /// Gets or sets the page count.
    /// </summary>
    /// <value>The page count.</value>
    public int PageCount { get; set; }

    /// <summary>
    /// Gets or sets the page info.
    /// </summary>
    /// <value>The page info.</value>
    public PageInfo PageInfo { get; set; }
  }
}
