// Stand-in for Infragistics.Win.UltraWinToolbars.StateButtonTool: a button that stays pressed or not
// (Checked); a click toggles it before the manager raises ToolClick.

namespace Infragistics.Win.UltraWinToolbars
{
    public class StateButtonTool : ToolBase
    {
        public StateButtonTool(string key) : base(key)
        {
        }

        /// <summary>optionSetKey names the group of state buttons of which one is checked; the tools here form no groups.</summary>
        public StateButtonTool(string key, string optionSetKey) : base(key)
        {
        }

        public bool Checked { get; set; }

        /// <summary>How a menu shows the pressed state (a check mark here).</summary>
        public StateButtonMenuDisplayStyle MenuDisplayStyle { get; set; }

        /// <summary>The option set the button belongs to (a click checks it and unchecks the others of the set).</summary>
        public string OptionSetKey { get; set; }

        /// <summary>Sets the state without raising the manager's events.</summary>
        public void InitializeChecked(bool isChecked)
        {
            Checked = isChecked;
        }
    }
}
