// Stand-in for DevExpress.XtraBars.BarItem: a command shown through links in ribbon groups, menus and
// the status bar. Changing its caption, state or tool tip updates every control that shows it;
// clicking a link raises ItemClick with that link.
using System;
using System.ComponentModel;
using DevExpress.Utils;

namespace DevExpress.XtraBars
{
    public class BarItem : Component
    {
        private string caption;
        private bool enabled = true;
        private SuperToolTip superTip;

        public string Caption
        {
            get { return caption; }
            set { caption = value; OnChanged(); }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; OnChanged(); }
        }

        public SuperToolTip SuperTip
        {
            get { return superTip; }
            set { superTip = value; OnChanged(); }
        }

        public int Id { get; set; }

        public string Name { get; set; }

        public int ImageIndex { get; set; }

        public int LargeImageIndex { get; set; }

        public BarShortcut ItemShortcut { get; set; }

        public event ItemClickEventHandler ItemClick;

        /// <summary>Raised when the item's appearance or state changes.</summary>
        internal event EventHandler Changed;

        protected void OnChanged()
        {
            if (Changed != null)
            {
                Changed(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Runs the command of a clicked link, if the item is enabled.
        /// </summary>
        internal virtual void PerformClick(BarItemLink link)
        {
            if (Enabled && ItemClick != null)
            {
                ItemClick(this, new ItemClickEventArgs(this, link));
            }
        }

        /// <summary>
        /// The text shown for the item, with the tool tip of its super tip.
        /// </summary>
        internal string ToolTipText
        {
            get { return superTip != null ? superTip.ToString() : caption; }
        }
    }
}
