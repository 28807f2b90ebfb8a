// Stand-in for the shared properties of an Infragistics.Win.UltraWinToolbars tool: caption and
// tooltip, which every instance of the tool shows unless its InstanceProps say otherwise, whether it
// is enabled and visible, and its small image. The toolbars that show the tool follow Changed.
using System;

namespace Infragistics.Win.UltraWinToolbars
{
    public class SharedProps : ToolPropsBase
    {
        private string caption = string.Empty;
        private bool enabled = true;
        private bool visible = true;

        public override string Caption
        {
            get { return caption; }
            set { caption = value; OnChanged(); }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; OnChanged(); }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; OnChanged(); }
        }

        internal event EventHandler Changed;

        private void OnChanged()
        {
            Changed?.Invoke(this, EventArgs.Empty);
        }

        public string ToolTipText { get; set; } = string.Empty;

        public string ToolTipTitle { get; set; } = string.Empty;

        public string ToolTipTextFormatted { get; set; } = string.Empty;

        /// <summary>The tool's shortcut key, as menus show it.</summary>
        public System.Windows.Forms.Shortcut Shortcut { get; set; }

        /// <summary>Kept as set: the category the customize dialog lists the tool under.</summary>
        public string Category { get; set; } = string.Empty;

        /// <summary>Kept as set: the tool's role for accessibility clients.</summary>
        public System.Windows.Forms.AccessibleRole AccessibleRole { get; set; }

        /// <summary>Kept as set: whether the customize dialog lists the tool.</summary>
        public bool ShowInCustomizer { get; set; } = true;

        public string CustomizerCaption { get; set; } = string.Empty;

        public string CustomizerDescription { get; set; } = string.Empty;

        public int Width { get; set; }

        public int MinWidth { get; set; }

        public int MaxWidth { get; set; }

        /// <summary>Set by the designer code with the resources applied; kept.</summary>
        public string ForceApplyResources { get; set; }
    }
}
