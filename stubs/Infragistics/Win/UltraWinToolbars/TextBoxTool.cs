// Stand-in for Infragistics.Win.UltraWinToolbars.TextBoxTool: a tool that holds a text box; its text is kept.

namespace Infragistics.Win.UltraWinToolbars
{
    public class TextBoxTool : ToolBase
    {
        public TextBoxTool(string key) : base(key)
        {
        }

        public string Text { get; set; } = string.Empty;

        public bool Locked { get; set; }

        public Appearance EditAppearance { get; set; } = new Appearance();
    }
}
