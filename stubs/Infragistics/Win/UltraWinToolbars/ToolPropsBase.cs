// Stand-in for Infragistics.Win.UltraWinToolbars.ToolPropsBase: the base of a tool's properties, with its caption,
// its small and large images and how it shows.

namespace Infragistics.Win.UltraWinToolbars
{
    public abstract class ToolPropsBase
    {
        public abstract string Caption { get; set; }

        public AppearancesSmall AppearancesSmall { get; } = new AppearancesSmall();

        public AppearancesLarge AppearancesLarge { get; } = new AppearancesLarge();

        public ToolDisplayStyle DisplayStyle { get; set; }
    }
}
