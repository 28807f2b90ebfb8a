// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonsCollection: the buttons on one side of an editor, found
// by index or key; adding one shows it inside the editor on that side.
using System.Collections.Generic;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class EditorButtonsCollection
    {
        private readonly List<EditorButtonBase> buttons = new List<EditorButtonBase>();
        private readonly Control editor;
        private readonly DockStyle side;
        private readonly System.Action<EditorButtonBase> clicked;

        internal EditorButtonsCollection(Control editor, DockStyle side, System.Action<EditorButtonBase> clicked)
        {
            this.editor = editor;
            this.side = side;
            this.clicked = clicked;
        }

        public int Count => buttons.Count;

        public EditorButtonBase this[int index] => buttons[index];

        public EditorButtonBase this[string key] => buttons.Find(b => b.Key == key);

        public int Add(EditorButtonBase button)
        {
            buttons.Add(button);
            button.Control.Dock = side;
            button.Control.Click += (sender, e) =>
            {
                button.OnClick();
                clicked(button);
            };
            // In this stub each button is a WinForms Button child of the editor, docked to its
            // side, whereas Infragistics draws editor buttons as UI elements.
            editor.Controls.Add(button.Control);
            return buttons.Count - 1;
        }

        public void Clear()
        {
            foreach (EditorButtonBase button in buttons) editor.Controls.Remove(button.Control);
            buttons.Clear();
        }
    }
}
