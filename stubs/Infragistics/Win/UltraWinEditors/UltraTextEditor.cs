// Stand-in for Infragistics.Win.UltraWinEditors.UltraTextEditor: a text editor on the plain WinForms
// TextBox (Text, PasswordChar, Enabled are the TextBox's own). Leaving it raises BeforeExitEditMode;
// a handler that cancels keeps the focus in the editor. Value is the text (set from any value), and
// ValueChanged is raised when the text changes.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraTextEditor : TextBox, ISupportInitialize
    {
        public event BeforeExitEditModeEventHandler BeforeExitEditMode;

        public Appearance Appearance { get; set; } = new Appearance();

        /// <summary>The editor buttons at the right, kept as added (the text box shows none).</summary>
        public System.Collections.ArrayList ButtonsRight { get; } = new System.Collections.ArrayList();

        public event EventHandler ValueChanged;

        public object Value
        {
            get { return Text; }
            set { Text = Convert.ToString(value); }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            ValueChanged?.Invoke(this, EventArgs.Empty);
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
