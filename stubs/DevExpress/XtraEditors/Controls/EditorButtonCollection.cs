// Stand-in for DevExpress.XtraEditors.Controls.EditorButtonCollection: the buttons of a button editor,
// each knowing its index.
using System.Collections.Generic;

namespace DevExpress.XtraEditors.Controls
{
    public class EditorButtonCollection : List<EditorButton>
    {
        public new void Add(EditorButton button)
        {
            button.Index = Count;
            base.Add(button);
        }

        public void AddRange(EditorButton[] buttons)
        {
            foreach (EditorButton button in buttons)
            {
                Add(button);
            }
        }
    }
}
