// Stand-in for Infragistics.Win.Misc.UltraGridBagLayoutPanel: a panel that lays its controls out in a grid of equal
// cells, each control in the cell of its constraint's OriginX/OriginY, filling the cell as its constraint's Fill says.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.Layout;

namespace Infragistics.Win.Misc
{
    public class UltraGridBagLayoutPanel : Panel, ISupportInitialize
    {
        private readonly Dictionary<Control, GridBagConstraint> constraints = new Dictionary<Control, GridBagConstraint>();
        private readonly Dictionary<Control, Size> preferredSizes = new Dictionary<Control, Size>();

        public void SetGridBagConstraint(Control control, GridBagConstraint constraint)
        {
            constraints[control] = constraint;
            PerformLayout();
        }

        public void SetPreferredSize(Control control, Size size)
        {
            preferredSizes[control] = size;
            PerformLayout();
        }

        public void BeginInit() => SuspendLayout();

        public void EndInit() => ResumeLayout(true);

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            int columns = 1, rows = 1;
            foreach (var constraint in constraints.Values)
            {
                columns = System.Math.Max(columns, constraint.OriginX + 1);
                rows = System.Math.Max(rows, constraint.OriginY + 1);
            }
            // Each cell gets an equal share of the client area, and only OriginX, OriginY and Fill
            // are read. In Infragistics, the grid-bag layout sizes columns and rows from preferred
            // sizes and weights, and it also applies spans, insets and anchor.
            int cellWidth = ClientSize.Width / columns, cellHeight = ClientSize.Height / rows;
            foreach (var pair in constraints)
            {
                if (!Controls.Contains(pair.Key)) continue;
                var cell = new Rectangle(pair.Value.OriginX * cellWidth, pair.Value.OriginY * cellHeight, cellWidth, cellHeight);
                Size size;
                if (!preferredSizes.TryGetValue(pair.Key, out size)) size = pair.Key.Size;
                bool fillX = pair.Value.Fill == FillType.Both || pair.Value.Fill == FillType.Horizontal;
                bool fillY = pair.Value.Fill == FillType.Both || pair.Value.Fill == FillType.Vertical;
                pair.Key.Bounds = new Rectangle(cell.Left, cell.Top, fillX ? cell.Width : System.Math.Min(size.Width, cell.Width), fillY ? cell.Height : System.Math.Min(size.Height, cell.Height));
            }
        }
    }
}
