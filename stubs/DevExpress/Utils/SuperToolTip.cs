// Stand-in for DevExpress.Utils.SuperToolTip: a tool tip made of a title and text lines. Shown as the
// plain tool tip text of the control that carries it.
using System.Collections.Generic;

namespace DevExpress.Utils
{
    public class SuperToolTip
    {
        public SuperToolTip()
        {
            Items = new List<object>();
        }

        public List<object> Items { get; private set; }

        /// <summary>
        /// Replaces the items with the title and contents of the arguments.
        /// </summary>
        public void Setup(SuperToolTipSetupArgs args)
        {
            Items.Clear();
            Items.Add(args.Title);
            Items.Add(args.Contents);
        }

        /// <summary>
        /// The lines of the tool tip, title first.
        /// </summary>
        public override string ToString()
        {
            List<string> lines = new List<string>();
            foreach (object item in Items)
            {
                string text = item is ToolTipTitleItem ? ((ToolTipTitleItem)item).Text : item is ToolTipItem ? ((ToolTipItem)item).Text : null;
                if (!string.IsNullOrEmpty(text))
                {
                    lines.Add(text);
                }
            }
            return string.Join("\n", lines.ToArray());
        }
    }
}
