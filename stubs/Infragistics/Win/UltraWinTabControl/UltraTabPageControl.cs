// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabPageControl: the page of one tab, a plain
// WinForms Panel; the tab control shows it filling the page area while its tab is selected.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl
{
    public class UltraTabPageControl : Panel
    {
        /// <summary>The tab that shows this page, or null.</summary>
        public UltraTab Tab { get; internal set; }
    }
}
