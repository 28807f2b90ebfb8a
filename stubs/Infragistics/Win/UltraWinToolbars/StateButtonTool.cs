// Stand-in for Infragistics.Win.UltraWinToolbars.StateButtonTool: a button tool that stays pressed
// (Checked) or not; a click toggles it.

namespace Infragistics.Win.UltraWinToolbars
{
    public class StateButtonTool : ButtonTool
    {
        public StateButtonTool(string key, string optionSetKey) : base(key)
        {
        }

        public bool Checked { get; set; }

        /// <summary>How a menu shows the pressed state (a check mark here).</summary>
        public StateButtonMenuDisplayStyle MenuDisplayStyle { get; set; }
    }
}
