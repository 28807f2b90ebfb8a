// Stand-in for Infragistics.Win.UltraWinEditors.EditorButton: a push button of an editor.
namespace Infragistics.Win.UltraWinEditors
{
    public class EditorButton : EditorButtonBase
    {
        public EditorButton()
        {
        }

        public EditorButton(string key) : base(key)
        {
        }
    }
}
