// Stand-in for Infragistics.Win.UltraWinEditors.UltraTextEditor: a text editor on the plain WinForms
// TextBox (Text, PasswordChar, Enabled are the TextBox's own). Leaving it raises BeforeExitEditMode;
// a handler that cancels keeps the focus in the editor. Value is its text; ValueChanged is raised when the text changes.
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraTextEditor : TextBox, ISupportInitialize
    {
        public event BeforeExitEditModeEventHandler BeforeExitEditMode;

        public Appearance Appearance { get; set; } = new Appearance();

        public event System.EventHandler ValueChanged;

        public object Value
        {
            get { return Text; }
            set { Text = value == null ? string.Empty : value.ToString(); }
        }

        protected override void OnTextChanged(System.EventArgs e)
        {
            base.OnTextChanged(e);
            ValueChanged?.Invoke(this, e);
        }

        protected override void OnValidating(CancelEventArgs e)
        {
            var exit = new BeforeExitEditModeEventArgs();
            BeforeExitEditMode?.Invoke(this, exit);
            e.Cancel = exit.Cancel;
            base.OnValidating(e);
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
