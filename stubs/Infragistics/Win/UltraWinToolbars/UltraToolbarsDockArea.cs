// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea: the strip along one edge of a
// form (DockedPosition) where the toolbars of a toolbars manager that dock there show. They show as a
// plain ToolStrip with a button per tool (the tool's shared caption); clicking one raises the manager's
// ToolClick (a state button tool toggles first).
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public class UltraToolbarsDockArea : Control
    {
        private readonly ToolStrip strip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.Fill };
        private UltraToolbarsManager toolbarsManager;
        private DockedPosition dockedPosition;

        public UltraToolbarsDockArea()
        {
            Controls.Add(strip);
        }

        public DockedPosition DockedPosition
        {
            get { return dockedPosition; }
            set { dockedPosition = value; ShowToolbars(); }
        }

        public UltraToolbarsManager ToolbarsManager
        {
            get { return toolbarsManager; }
            set
            {
                if (toolbarsManager != null)
                {
                    toolbarsManager.Changed -= ShowToolbars;
                }

                toolbarsManager = value;
                if (toolbarsManager != null)
                {
                    toolbarsManager.Changed += ShowToolbars;
                }

                ShowToolbars();
            }
        }

        private void ShowToolbars()
        {
            strip.Items.Clear();
            bool vertical = dockedPosition == DockedPosition.Left || dockedPosition == DockedPosition.Right;
            Dock = vertical ? (dockedPosition == DockedPosition.Left ? DockStyle.Left : DockStyle.Right)
                : (dockedPosition == DockedPosition.Top ? DockStyle.Top : DockStyle.Bottom);
            strip.LayoutStyle = vertical ? ToolStripLayoutStyle.VerticalStackWithOverflow : ToolStripLayoutStyle.HorizontalStackWithOverflow;
            if (toolbarsManager == null)
            {
                return;
            }

            foreach (UltraToolbar toolbar in toolbarsManager.Toolbars.Where(t => t.DockedPosition == dockedPosition))
            {
                foreach (ToolBase instance in toolbar.Tools)
                {
                    ToolBase tool = toolbarsManager.Tools.Find(instance.Key) ?? instance;
                    if (instance.InstanceProps.IsFirstInGroup && strip.Items.Count > 0)
                    {
                        strip.Items.Add(new ToolStripSeparator());
                    }

                    var button = new ToolStripButton(tool.SharedProps.Caption) { Name = tool.Key, ToolTipText = tool.SharedProps.ToolTipText };
                    button.Click += (sender, e) => toolbarsManager.OnToolClick(tool);
                    button.Enabled = tool.SharedProps.Enabled;
                    tool.SharedProps.Changed += () =>
                    {
                        button.Text = tool.SharedProps.Caption;
                        button.Enabled = tool.SharedProps.Enabled;
                    };
                    strip.Items.Add(button);
                }
            }

            if (vertical)
            {
                Width = strip.Items.Count > 0 ? strip.PreferredSize.Width : 0;
            }
            else
            {
                Height = strip.Items.Count > 0 ? strip.PreferredSize.Height : 0;
            }
        }
    }
}
