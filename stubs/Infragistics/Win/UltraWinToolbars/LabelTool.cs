// Stand-in for Infragistics.Win.UltraWinToolbars.LabelTool: a tool that shows a caption only.

namespace Infragistics.Win.UltraWinToolbars
{
    public class LabelTool : ToolBase
    {
        public LabelTool(string key) : base(key)
        {
        }
    }
}
