// Stand-in for the project's own locator dialog base library Galtarix.Locator.Core (no part holds it): a row of
// a locator dialog's test results.
namespace Galtarix.Locator.Core.ViewModels
{
    /// <summary>
    /// How the viewer shows a result when it is chosen: the locator's alternative, or the value (a table row's)
    /// itself.
    /// </summary>
    public enum ViewerViewMode
    {
        Alternative,
        Value
    }

    /// <summary>
    /// A value that the locator found: where it stands (page, locator field, alternative, table row) and how sure
    /// the locator is.
    /// </summary>
    public class ResultItem
    {
        public string Text { get; set; }

        public double Confidence { get; set; }

        public int PageIndex { get; set; }

        public int LocatorIndex { get; set; }

        public int AlternativeIndex { get; set; }

        public int RowIndex { get; set; }

        public string ToolTip { get; set; }

        public ViewerViewMode ViewerViewMode { get; set; }
    }
}
