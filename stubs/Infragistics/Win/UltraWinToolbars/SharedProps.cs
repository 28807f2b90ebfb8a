// Stand-in for the shared properties of an Infragistics.Win.UltraWinToolbars tool: caption and
// tooltip, which every instance of the tool shows unless its InstanceProps say otherwise.

namespace Infragistics.Win.UltraWinToolbars
{
    public class SharedProps
    {
        public string Caption { get; set; } = string.Empty;

        public string ToolTipText { get; set; } = string.Empty;

        public string ToolTipTitle { get; set; } = string.Empty;

        public string ToolTipTextFormatted { get; set; } = string.Empty;
    }
}
