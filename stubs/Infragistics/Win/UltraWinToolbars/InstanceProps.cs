// Stand-in for the instance properties of an Infragistics.Win.UltraWinToolbars tool: the caption this
// one instance shows in place of the shared caption.

namespace Infragistics.Win.UltraWinToolbars
{
    public class InstanceProps
    {
        public string Caption { get; set; } = string.Empty;

        /// <summary>The image this instance shows; kept as set.</summary>
        public AppearancesSmall AppearancesSmall { get; } = new AppearancesSmall();

        /// <summary>A separator goes before this instance on its toolbar.</summary>
        public bool IsFirstInGroup { get; set; }

        /// <summary>Kept as set: the width of this instance (combo box tools).</summary>
        public int Width { get; set; }

        /// <summary>Kept as set.</summary>
        public ToolDisplayStyle DisplayStyle { get; set; }
    }
}
