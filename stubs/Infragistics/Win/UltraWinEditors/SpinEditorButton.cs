// Stand-in for Infragistics.Win.UltraWinEditors.SpinEditorButton: up and down buttons beside an editor; kept as set
// (the editor here shows no buttons).

namespace Infragistics.Win.UltraWinEditors
{
    public class SpinEditorButton
    {
        public UIElementButtonStyle ButtonStyle { get; set; }

        public Appearance Appearance { get; set; } = new Appearance();
    }
}
