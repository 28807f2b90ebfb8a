using System.Windows.Media;

namespace Galtarix.Locator.ZoneWizard.Interfaces
{
    /// <summary>
    /// For display of a page.
    /// </summary>
    public interface IPageViewerViewModel
    {
        /// <summary>
        /// Settable, so whoever owns the view model can replace the displayed page.
        /// </summary>
        ImageSource PageImage { get; set; }
    }
}
