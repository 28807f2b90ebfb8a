// Stand-in for Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea: the strip along one side of a form where the
// toolbars of its manager dock. Each area shows the toolbars docked at its side as plain ToolStrips, one a toolbar
// (laid out top-down on the left and right, where the captions run downwards and a toolbar is as wide as a tool), in
// the order of their docked row and column: those of one row lie side by side, and a new row, or a toolbar that no
// longer fits beside the others, begins a new line; a toolbar longer than the area wraps its tools (Mono's overflow
// menu leaves tools that come back from it in its places). Each strip has an item per tool instance, with the caption,
// image, enabled and visible state of the manager's tool of that key, kept up to date as those change; a click raises
// the manager's ToolClick, or opens the menu of a popup menu tool.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    public class UltraToolbarsDockArea : Control
    {
        private readonly List<ToolStrip> strips = new List<ToolStrip>();
        private UltraToolbarsManager manager;
        private DockedPosition dockedPosition;

        public UltraToolbarsDockArea()
        {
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
            foreach (ToolStrip old in strips) old.Dispose();
            strips.Clear();
            bool vertical = dockedPosition == DockedPosition.Left || dockedPosition == DockedPosition.Right;
            foreach (UltraToolbar toolbar in (manager == null ? new ToolbarsCollection() : manager.Toolbars).OrderBy(bar => bar.DockedRow).ThenBy(bar => bar.DockedColumn))
            {
                if (toolbar.DockedPosition != dockedPosition || !toolbar.Visible || toolbar.Tools.Count == 0) continue;
                var strip = new ToolStrip { Dock = DockStyle.None, AutoSize = false, Tag = toolbar, GripStyle = ToolStripGripStyle.Hidden, LayoutStyle = ToolStripLayoutStyle.Flow };
                if (vertical) strip.Renderer = new UprightTextRenderer();
                ((FlowLayoutSettings)strip.LayoutSettings).FlowDirection = vertical ? FlowDirection.TopDown : FlowDirection.LeftToRight;
                strips.Add(strip);
                Controls.Add(strip);
                foreach (ToolBase instance in toolbar.Tools)
                {
                    ToolBase tool = manager.RootTool(instance.Key) ?? instance;
                    if (instance.InstanceProps.IsFirstInGroup && strip.Items.Count > 0) strip.Items.Add(new ToolStripSeparator());
                    if (tool is ComboBoxTool comboTool)
                    {
                        strip.Items.Add(ComboBoxItem(comboTool));
                        continue;
                    }

                    // On the left and right a tool's caption runs downwards, so that the toolbar is as wide as a tool.
                    var item = new ToolStripButton { Tag = instance, TextDirection = vertical ? ToolStripTextDirection.Vertical90 : ToolStripTextDirection.Horizontal };
                    Show(item, instance, tool);
                    tool.SharedProps.Changed -= ToolChanged;
                    tool.SharedProps.Changed += ToolChanged;
                    // A menu of the bar opens its tools under its button (beside it on the left and right); any other
                    // tool raises ToolClick.
                    item.Click += (sender, e) => { if (tool is PopupMenuTool popup) popup.ShowPopup(item.GetCurrentParent().PointToScreen(vertical ? new Point(item.Bounds.Right, item.Bounds.Top) : new Point(item.Bounds.Left, item.Bounds.Bottom))); else { manager.OnToolClick(tool); ShowStates(); } };
                    strip.Items.Add(item);
                }
            }
            PerformLayout();
        }

        /// <summary>Places the toolbars in their rows and makes the area as deep as the rows.</summary>
        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            bool vertical = dockedPosition == DockedPosition.Left || dockedPosition == DockedPosition.Right;
            int room = vertical ? Height : Width, along = 0, across = 0, depth = 0, row = 0;
            foreach (ToolStrip strip in strips)
            {
                Size size = strip.PreferredSize;
                int length = vertical ? size.Height : size.Width;
                // A toolbar longer than the area takes a line of its own and wraps its tools.
                if (room > 0 && length > room)
                {
                    size = strip.GetPreferredSize(vertical ? new Size(0, room) : new Size(room, 0));
                    length = room;
                }
                int thickness = vertical ? size.Width : size.Height;
                int stripRow = ((UltraToolbar)strip.Tag).DockedRow;
                if (strip != strips[0] && (stripRow != row || along + length > room))
                {
                    across += depth;
                    along = depth = 0;
                }
                row = stripRow;
                strip.Bounds = vertical ? new Rectangle(across, along, thickness, length) : new Rectangle(along, across, length, thickness);
                along += length;
                depth = Math.Max(depth, thickness);
            }
            if (vertical) Width = across + depth;
            else Height = across + depth;
        }

        /// <summary>A combo box of the tool's entries; choosing one sets the tool's SelectedIndex.</summary>
        private static ToolStripComboBox ComboBoxItem(ComboBoxTool tool)
        {
            var combo = new ToolStripComboBox { DropDownStyle = ComboBoxStyle.DropDownList, ToolTipText = tool.SharedProps.ToolTipText };
            bool filling = false;
            System.Action fill = () =>
            {
                filling = true;
                combo.Items.Clear();
                foreach (ValueListItem entry in tool.ValueList.ValueListItems) combo.Items.Add(entry.DisplayText);
                combo.SelectedIndex = tool.SelectedIndex < combo.Items.Count ? tool.SelectedIndex : -1;
                filling = false;
            };
            fill();
            tool.ValueList.Changed += (sender, e) => fill();
            tool.SelectedIndexSet += fill;
            combo.SelectedIndexChanged += (sender, e) => { if (!filling) tool.SelectedIndex = combo.SelectedIndex; };
            return combo;
        }

        /// <summary>Shows the checked state of every button again (a click in an option set changes the others).</summary>
        private void ShowStates()
        {
            foreach (ToolStripItem item in strips.SelectMany(strip => strip.Items.Cast<ToolStripItem>()))
            {
                var instance = item.Tag as ToolBase;
                if (instance != null && item is ToolStripButton button) Show(button, instance, manager.RootTool(instance.Key) ?? instance);
            }
            PerformLayout();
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
            // Mono's flow layout sizes an item as if its caption ran across: a downward one gets the size it asks for
            // (which leaves out its image, drawn above the caption).
            if (item.TextDirection == ToolStripTextDirection.Vertical90)
            {
                item.AutoSize = true;
                Size size = item.GetPreferredSize(Size.Empty);
                item.AutoSize = false;
                item.Size = item.DisplayStyle == ToolStripItemDisplayStyle.ImageAndText ? new Size(size.Width, size.Height + item.Image.Height + 2) : size;
            }
        }

        /// <summary>Draws the tools of a toolbar on the left or right, the image above the caption that runs downwards
        /// (Mono's renderer draws neither).</summary>
        private class UprightTextRenderer : ToolStripProfessionalRenderer
        {
            protected override void OnRenderItemImage(ToolStripItemImageRenderEventArgs e)
            {
                if (e.Item.TextDirection != ToolStripTextDirection.Vertical90)
                {
                    base.OnRenderItemImage(e);
                    return;
                }
                Rectangle bounds = e.Item.ContentRectangle;
                e.Graphics.DrawImage(e.Image, bounds.Left + (bounds.Width - e.Image.Width) / 2, bounds.Top, e.Image.Width, e.Image.Height);
            }

            protected override void OnRenderItemText(ToolStripItemTextRenderEventArgs e)
            {
                if (e.TextDirection != ToolStripTextDirection.Vertical90)
                {
                    base.OnRenderItemText(e);
                    return;
                }
                Rectangle bounds = e.Item.ContentRectangle;
                if (e.Item.DisplayStyle == ToolStripItemDisplayStyle.ImageAndText) bounds = Rectangle.FromLTRB(bounds.Left, bounds.Top + e.Item.Image.Height + 2, bounds.Right, bounds.Bottom);
                System.Drawing.Drawing2D.GraphicsState state = e.Graphics.Save();
                e.Graphics.TranslateTransform(bounds.Right, bounds.Top);
                e.Graphics.RotateTransform(90);
                TextRenderer.DrawText(e.Graphics, e.Text, e.TextFont, new Rectangle(0, 0, bounds.Height, bounds.Width), e.TextColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                e.Graphics.Restore(state);
            }
        }

        private void ToolChanged(object sender, EventArgs e)
        {
            foreach (ToolStripItem item in strips.SelectMany(strip => strip.Items.Cast<ToolStripItem>()))
            {
                var instance = item.Tag as ToolBase;
                if (instance == null) continue;
                ToolBase tool = manager.RootTool(instance.Key) ?? instance;
                if (tool.SharedProps == sender) Show((ToolStripButton)item, instance, tool);
            }
            // A new caption or a tool shown or hidden changes the length of its toolbar.
            PerformLayout();
        }
    }
}
