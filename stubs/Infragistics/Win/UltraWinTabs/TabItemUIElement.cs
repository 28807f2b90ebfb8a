// Stand-in for Infragistics.Win.UltraWinTabs.TabItemUIElement: the drawn header of one tab, with the tab it shows.

namespace Infragistics.Win.UltraWinTabs
{
    public class TabItemUIElement : UIElement
    {
        public TabItemUIElement(UltraWinTabControl.UltraTab tabItem) : base(null, System.Drawing.Rectangle.Empty)
        {
            TabItem = tabItem;
        }

        public UltraWinTabControl.UltraTab TabItem { get; }
    }
}
