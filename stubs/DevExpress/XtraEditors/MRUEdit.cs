// Stand-in for DevExpress.XtraEditors.MRUEdit: a button editor whose Combo button drops down the
// recently used values of its repository item; picking one sets the text.
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public class MRUEdit : ButtonEdit
    {
        internal MRUEdit(RepositoryItemMRUEdit properties)
            : base(properties)
        {
        }

        protected override void OnButtonClick(EditorButton button)
        {
            if (button.Kind == ButtonPredefines.Combo)
            {
                ContextMenuStrip menu = new ContextMenuStrip();
                foreach (object item in ((RepositoryItemMRUEdit)Properties).Items)
                {
                    string value = item.ToString();
                    menu.Items.Add(value, null, (sender, e) => Text = value);
                }
                menu.Show(this, 0, Height);
            }
            base.OnButtonClick(button);
        }
    }
}
