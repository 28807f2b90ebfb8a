// Stand-in for Infragistics.Win.UltraWinEditors.SpinEditorButton: up and down buttons beside an editor; the button
// shows in the editor, its spinning is kept as set.

namespace Infragistics.Win.UltraWinEditors
{
    public class SpinEditorButton : EditorButtonBase
    {
        public UIElementButtonStyle ButtonStyle { get; set; }
    }
}
