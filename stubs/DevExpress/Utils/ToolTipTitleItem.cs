// Stand-in for DevExpress.Utils.ToolTipTitleItem: the title line of a super tool tip.

namespace DevExpress.Utils
{
    public class ToolTipTitleItem
    {
        public string Text { get; set; }
    }
}
