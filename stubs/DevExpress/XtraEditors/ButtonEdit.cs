// Stand-in for DevExpress.XtraEditors.ButtonEdit: a text editor with buttons at its right edge; a
// click raises the repository item's ButtonClick with the editor as sender.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public class ButtonEdit : TextEdit
    {
        private readonly ToolTip toolTip = new ToolTip();

        /// <summary>
        /// Buttons are taken from properties.Buttons once, here, so buttons added later never show;
        /// DevExpress ButtonEdit has a public parameterless constructor and shows buttons added
        /// later.
        /// </summary>
        internal ButtonEdit(RepositoryItemButtonEdit properties)
            : base(properties)
        {
            foreach (EditorButton editorButton in properties.Buttons)
            {
                EditorButton current = editorButton;
                Button button = new Button
                {
                    Dock = DockStyle.Right,
                    Width = 20,
                    Text = current.Kind == ButtonPredefines.Combo ? "\u25BE" : "...",
                    Cursor = Cursors.Default,
                    Font = new Font(FontFamily.GenericSansSerif, 7f)
                };
                button.MouseEnter += (sender, e) => toolTip.SetToolTip(button, current.ToolTip);
                button.Click += (sender, e) => OnButtonClick(current);
                Controls.Add(button);
            }
        }

        protected virtual void OnButtonClick(EditorButton button)
        {
            ((RepositoryItemButtonEdit)Properties).RaiseButtonClick(this, new ButtonPressedEventArgs(button));
        }
    }
}
