// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonBase: a button of an editor, known by its Key; shown as a
// small plain button inside the editor (ButtonsLeft, ButtonsRight), hidden when Visible is False.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class EditorButtonBase
    {
        internal readonly Button Control = new Button { Width = 20, Dock = DockStyle.Right, TabStop = false, Cursor = Cursors.Default };

        public EditorButtonBase()
        {
        }

        public EditorButtonBase(string key)
        {
            Key = key;
        }

        public string Key { get; set; } = string.Empty;

        public Appearance Appearance { get; set; } = new Appearance();

        public bool Visible
        {
            get { return Control.Visible; }
            set { Control.Visible = value; }
        }

        public bool Enabled
        {
            get { return Control.Enabled; }
            set { Control.Enabled = value; }
        }

        internal virtual void OnClick()
        {
        }
    }
}
