// Stand-in for Infragistics.Win.UltraWinToolbars.StateButtonTool: a button that stays pressed or not
// (Checked); a click toggles it before the manager raises ToolClick.

namespace Infragistics.Win.UltraWinToolbars
{
    public class StateButtonTool : ToolBase
    {
        public StateButtonTool(string key) : base(key)
        {
        }

        /// <summary>optionSetKey names the group of state buttons of which one is checked.</summary>
        public StateButtonTool(string key, string optionSetKey) : base(key)
        {
            OptionSetKey = optionSetKey;
        }

        /// <summary>
        /// Checking a button of an option set unchecks the set's other buttons of its manager. A change set in code
        /// raises the manager's ToolClick, as a click does (InitializeChecked sets it without).
        /// </summary>
        public bool Checked
        {
            get { return isChecked; }
            set
            {
                bool changed = value != isChecked;
                InitializeChecked(value);
                if (changed) Manager?.OnCheckedChanged(this);
            }
        }

        private bool isChecked;

        /// <summary>The key of the option set the button belongs to, or null.</summary>
        public string OptionSetKey { get; set; }

        /// <summary>How a menu shows the pressed state (a check mark here).</summary>
        public StateButtonMenuDisplayStyle MenuDisplayStyle { get; set; }

        /// <summary>Sets the state without raising the manager's events.</summary>
        public void InitializeChecked(bool isChecked)
        {
            this.isChecked = isChecked;
            if (!isChecked || string.IsNullOrEmpty(OptionSetKey) || Manager == null) return;
            foreach (ToolBase tool in Manager.Tools)
            {
                var other = tool as StateButtonTool;
                if (other != null && other != this && other.OptionSetKey == OptionSetKey) other.isChecked = false;
            }
        }
    }
}
