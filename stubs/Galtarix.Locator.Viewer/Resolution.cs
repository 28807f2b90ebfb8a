// Stand-in for the project's own zone viewer library Galtarix.Locator.Viewer (no file of the tree holds it): the
// resolution of a page image.
namespace Galtarix.Locator.Viewer
{
    /// <summary>
    /// The resolution of a page image in dots per inch, across and down.
    /// </summary>
    public class Resolution
    {
        public Resolution(double horizontal, double vertical)
        {
            Horizontal = horizontal;
            Vertical = vertical;
        }

        public double Horizontal { get; }

        public double Vertical { get; }
    }
}
