// Stand-in for DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit: the settings of a button
// editor: its buttons and the handler of their clicks.
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        public RepositoryItemButtonEdit()
        {
            Buttons = new EditorButtonCollection();
        }

        public EditorButtonCollection Buttons { get; private set; }

        public event ButtonPressedEventHandler ButtonClick;

        internal void RaiseButtonClick(object editor, ButtonPressedEventArgs e)
        {
            if (ButtonClick != null)
            {
                ButtonClick(editor, e);
            }
        }

        internal override System.Windows.Forms.Control CreateEditor()
        {
            return new ButtonEdit(this);
        }
    }
}
