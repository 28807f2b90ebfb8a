// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea: the strip along one side of a form where
// the toolbars of its manager dock. Each area shows the toolbars docked at its side as a plain ToolStrip (laid out
// top-down on the left and right): an item per tool instance, with the caption, image, enabled and visible state of
// the manager's tool of that key, kept up to date as those change; a click raises the manager's ToolClick, or opens
// the menu of a popup menu tool.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public class UltraToolbarsDockArea : Control
    {
        private readonly ToolStrip strip = new ToolStrip { Dock = DockStyle.Fill, GripStyle = ToolStripGripStyle.Hidden };
        private UltraToolbarsManager manager;
        private DockedPosition dockedPosition;

        public UltraToolbarsDockArea()
        {
            Controls.Add(strip);
            Size = new Size(0, 0);
        }

        public DockedPosition DockedPosition
        {
            get { return dockedPosition; }
            set
            {
                dockedPosition = value;
                Dock = value == DockedPosition.Top ? DockStyle.Top : value == DockedPosition.Bottom ? DockStyle.Bottom : value == DockedPosition.Left ? DockStyle.Left : DockStyle.Right;
                ShowToolbars();
            }
        }

        public UltraToolbarsManager ToolbarsManager
        {
            get { return manager; }
            set
            {
                if (manager != null) manager.Initialized -= ManagerInitialized;
                manager = value;
                if (manager != null) manager.Initialized += ManagerInitialized;
                ShowToolbars();
            }
        }

        private void ManagerInitialized(object sender, EventArgs e)
        {
            ShowToolbars();
        }

        private void ShowToolbars()
        {
            strip.Items.Clear();
            bool vertical = dockedPosition == DockedPosition.Left || dockedPosition == DockedPosition.Right;
            strip.LayoutStyle = vertical ? ToolStripLayoutStyle.VerticalStackWithOverflow : ToolStripLayoutStyle.HorizontalStackWithOverflow;
            foreach (UltraToolbar toolbar in manager == null ? new ToolbarsCollection() : manager.Toolbars)
            {
                if (toolbar.DockedPosition != dockedPosition || !toolbar.Visible) continue;
                foreach (ToolBase instance in toolbar.Tools)
                {
                    ToolBase tool = manager.RootTool(instance.Key) ?? instance;
                    if (instance.InstanceProps.IsFirstInGroup && strip.Items.Count > 0) strip.Items.Add(new ToolStripSeparator());
                    var item = new ToolStripButton { Tag = instance };
                    Show(item, instance, tool);
                    tool.SharedProps.Changed -= ToolChanged;
                    tool.SharedProps.Changed += ToolChanged;
                    // A menu of the bar opens its tools; any other tool raises ToolClick.
                    item.Click += (sender, e) => { if (tool is PopupMenuTool popup) popup.ShowPopup(); else { manager.OnToolClick(tool); Show(item, instance, tool); } };
                    strip.Items.Add(item);
                }
            }
            if (vertical) Width = strip.Items.Count == 0 ? 0 : strip.PreferredSize.Width;
            else Height = strip.Items.Count == 0 ? 0 : strip.PreferredSize.Height;
        }

        private static void Show(ToolStripButton item, ToolBase instance, ToolBase tool)
        {
            item.Text = string.IsNullOrEmpty(instance.InstanceProps.Caption) ? tool.SharedProps.Caption : instance.InstanceProps.Caption;
            item.Image = tool.SharedProps.AppearancesSmall.Appearance.Image as Image;
            item.DisplayStyle = item.Image == null || tool.SharedProps.DisplayStyle == ToolDisplayStyle.TextOnlyAlways ? ToolStripItemDisplayStyle.Text : ToolStripItemDisplayStyle.ImageAndText;
            item.Enabled = tool.SharedProps.Enabled;
            item.Visible = tool.SharedProps.Visible;
            item.ToolTipText = tool.SharedProps.ToolTipText;
            item.Checked = (tool as StateButtonTool)?.Checked ?? false;
        }

        private void ToolChanged(object sender, EventArgs e)
        {
            foreach (ToolStripItem item in strip.Items)
            {
                var instance = item.Tag as ToolBase;
                if (instance == null) continue;
                ToolBase tool = manager.RootTool(instance.Key) ?? instance;
                if (tool.SharedProps == sender) Show((ToolStripButton)item, instance, tool);
            }
        }
    }
}
