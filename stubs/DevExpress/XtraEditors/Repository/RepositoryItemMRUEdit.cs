// Stand-in for DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit: the settings of an editor
// with a list of recently used values.
using System.Collections.Generic;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemMRUEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemMRUEdit()
        {
            Items = new List<object>();
        }

        public bool AllowRemoveMRUItems { get; set; }

        public List<object> Items { get; private set; }

        internal override System.Windows.Forms.Control CreateEditor()
        {
            return new MRUEdit(this);
        }
    }
}
