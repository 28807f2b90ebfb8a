// Stand-in for Infragistics.Win.UltraWinToolbars.ControlContainerTool: a tool that holds a control of the form, named by ControlName; kept as set.

namespace Infragistics.Win.UltraWinToolbars
{
    public class ControlContainerTool : ToolBase
    {
        public ControlContainerTool(string key) : base(key)
        {
        }

        public string ControlName { get; set; }

        public System.Windows.Forms.Control Control { get; set; }
    }
}
