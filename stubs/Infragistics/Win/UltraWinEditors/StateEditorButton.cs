// Stand-in for Infragistics.Win.UltraWinEditors.StateEditorButton: a button of an editor that is checked or not; a
// click toggles it.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class StateEditorButton : EditorButtonBase
    {
        private bool isChecked;

        public StateEditorButton()
        {
        }

        public StateEditorButton(string key) : base(key)
        {
        }

        public bool Checked
        {
            get { return isChecked; }
            set
            {
                isChecked = value;
                Control.FlatStyle = value ? FlatStyle.Flat : FlatStyle.Standard;
                Control.Text = value ? "x" : string.Empty;
            }
        }

        internal override void OnClick()
        {
            Checked = !Checked;
        }
    }
}
