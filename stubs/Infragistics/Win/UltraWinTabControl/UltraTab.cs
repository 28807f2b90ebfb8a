// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTab: one tab of a tab control, known by its Key,
// with the caption it shows and the page it selects. A hidden tab shows no caption.
namespace Infragistics.Win.UltraWinTabControl
{
    public class UltraTab
    {
        private string text = string.Empty;
        private bool visible = true;
        private bool enabled = true;
        private UltraTabPageControl tabPage;

        public UltraTab()
        {
        }

        /// <summary>A tab as the designer makes it, saying whether it may be closed (it is not closed here).</summary>
        public UltraTab(bool allowClosing)
        {
            AllowClosing = allowClosing ? DefaultableBoolean.True : DefaultableBoolean.Default;
        }

        /// <summary>Kept as set: whether the tab may be closed (it is not closed here).</summary>
        public DefaultableBoolean AllowClosing { get; set; }

        public string Key { get; set; }

        public string ForceApplyResources { get; set; }

        /// <summary>The colours the tab is drawn with; kept as set.</summary>
        public Appearance Appearance { get; set; } = new Appearance();

        public object Tag { get; set; }

        /// <summary>The tab control that holds the tab, or null.</summary>
        public UltraTabControl TabControl { get; internal set; }

        public int Index
        {
            get { return TabControl == null ? -1 : TabControl.Tabs.IndexOf(this); }
        }

        public string Text
        {
            get { return text; }
            set { text = value ?? string.Empty; TabControl?.ShowTabs(); }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; TabControl?.ShowTabs(); }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; TabControl?.ShowTabs(); }
        }

        /// <summary>Setting it selects the tab in its tab control.</summary>
        public bool Selected
        {
            get { return TabControl != null && TabControl.SelectedTab == this; }
            set
            {
                if (value && TabControl != null)
                {
                    TabControl.SelectedTab = this;
                }
            }
        }

        public UltraTabPageControl TabPage
        {
            get { return tabPage; }
            set
            {
                tabPage = value;
                if (tabPage != null)
                {
                    tabPage.Tab = this;
                }
            }
        }
    }
}
