// Stand-in for Infragistics.Win.UltraWinStatusBar.UltraStatusPanel: one panel of a status bar, showing its text or,
// for a key-state panel, the text of the state of its key.
using System;

namespace Infragistics.Win.UltraWinStatusBar
{
    public class UltraStatusPanel
    {
        private string text = string.Empty;

        public UltraStatusPanel()
        {
            KeyStateInfo = new KeyStateInfo();
            KeyStateInfo.Changed += (sender, e) => OnChanged();
        }

        public PanelStyle Style { get; set; }

        /// <summary>The name under which the status bar's Panels find the panel.</summary>
        public string Key { get; set; } = string.Empty;

        /// <summary>How the panel takes its width; all panels share the bar here.</summary>
        public PanelSizingMode SizingMode { get; set; }

        public KeyStateInfo KeyStateInfo { get; }

        /// <summary>Kept as set: the panel's width (the bar here sizes its panels to their texts).</summary>
        public int Width { get; set; }

        /// <summary>Kept as set.</summary>
        public int MinWidth { get; set; }

        /// <summary>A hidden panel shows no text.</summary>
        public bool Visible
        {
            get { return visible; }
            set { visible = value; OnChanged(); }
        }

        private bool visible = true;

        public string Text
        {
            get { return text; }
            set { text = value ?? string.Empty; OnChanged(); }
        }

        internal string ShownText
        {
            get { return !Visible ? string.Empty : Style == PanelStyle.KeyState ? KeyStateInfo.ShownText : Text; }
        }

        internal event EventHandler Changed;

        private void OnChanged()
        {
            Changed?.Invoke(this, EventArgs.Empty);
        }
        /// <summary>Kept as set: the panel's own appearance, there to be set as the other controls' are.</summary>
        public Appearance Appearance { get; set; } = new Appearance();

        /// <summary>Kept as set.</summary>
        public bool Enabled { get; set; } = true;
    }
}
