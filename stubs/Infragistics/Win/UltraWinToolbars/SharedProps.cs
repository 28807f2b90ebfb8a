// Stand-in for the shared properties of an Infragistics.Win.UltraWinToolbars tool: caption and
// tooltip, which every instance of the tool shows unless its InstanceProps say otherwise.

namespace Infragistics.Win.UltraWinToolbars
{
    public class SharedProps
    {
        private string caption = string.Empty;

        private bool enabled = true;

        /// <summary>Raised when the caption or Enabled changes (a toolbar showing the tool shows them).</summary>
        internal event System.Action Changed;

        public string Caption
        {
            get { return caption; }
            set { caption = value; Changed?.Invoke(); }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; Changed?.Invoke(); }
        }

        public AppearancesSmall AppearancesSmall { get; } = new AppearancesSmall();

        public ToolDisplayStyle DisplayStyle { get; set; }

        public string ToolTipText { get; set; } = string.Empty;

        public string ToolTipTitle { get; set; } = string.Empty;

        public string ToolTipTextFormatted { get; set; } = string.Empty;
    }
}
