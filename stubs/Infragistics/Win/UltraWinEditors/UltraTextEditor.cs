// Stand-in for Infragistics.Win.UltraWinEditors.UltraTextEditor: a text editor on the plain WinForms
// TextBox (Text, PasswordChar, Enabled are the TextBox's own). Leaving it raises BeforeExitEditMode;
// a handler that cancels keeps the focus in the editor. Value is the text (set from any value), and
// ValueChanged is raised when the text changes. Scrollbars are the TextBox's ScrollBars.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraTextEditor : TextBox, ISupportInitialize
    {
        public event BeforeExitEditModeEventHandler BeforeExitEditMode;

        public Appearance Appearance { get; set; } = new Appearance();

        public event EventHandler ValueChanged;

        /// <summary>Raised when one of the editor's buttons is clicked.</summary>
        public event EditorButtonEventHandler EditorButtonClick;

        private EditorButtonsCollection buttonsLeft;
        private EditorButtonsCollection buttonsRight;

        /// <summary>The buttons shown inside the editor on its left; a click raises EditorButtonClick.</summary>
        public EditorButtonsCollection ButtonsLeft => buttonsLeft ?? (buttonsLeft = new EditorButtonsCollection(this, DockStyle.Left, OnEditorButtonClick));

        /// <summary>The buttons shown inside the editor on its right; a click raises EditorButtonClick.</summary>
        public EditorButtonsCollection ButtonsRight => buttonsRight ?? (buttonsRight = new EditorButtonsCollection(this, DockStyle.Right, OnEditorButtonClick));

        private void OnEditorButtonClick(EditorButtonBase button)
        {
            EditorButtonClick?.Invoke(this, new EditorButtonEventArgs(button));
        }

        public object Value
        {
            get { return Text; }
            set { Text = Convert.ToString(value); }
        }

        public ScrollBars Scrollbars
        {
            get { return ScrollBars; }
            set { ScrollBars = value; }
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
