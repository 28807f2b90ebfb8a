// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabControl: tabs shown as a row of plain WinForms
// buttons along the top, one per visible tab, above a page area where the selected tab's page fills the
// rest; the other pages are hidden in its place, laid out as they show. Clicking a tab's button, or setting SelectedTab, selects it and raises
// SelectedTabChanged, unless a handler of SelectedTabChanging cancels. The first visible tab is selected when none is (or the selected one is hidden or
// removed).
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl
{
    public class UltraTabControl : Control, ISupportInitialize
    {
        private readonly FlowLayoutPanel header = new FlowLayoutPanel { Dock = DockStyle.Top, Height = 26, WrapContents = false };
        private UltraTab selectedTab;

        public UltraTabControl()
        {
            Tabs = new UltraTabsCollection(this);
            Controls.Add(header);
        }

        public event SelectedTabChangedEventHandler SelectedTabChanged;

        public event UIElementEventHandler MouseEnterElement;

        public event UIElementEventHandler MouseLeaveElement;

        public event SelectedTabChangingEventHandler SelectedTabChanging;

        public NavigationStyle NavigationStyle { get; set; }

        /// <summary>The room around a tab's page; kept as set.</summary>
        public Margins TabPageMargins { get; } = new Margins();

        /// <summary>The images of the tabs; kept as set.</summary>
        public ImageList ImageList { get; set; }

        public UltraTabsCollection Tabs { get; }

        public UltraTabSharedControlsPage SharedControlsPage { get; set; }

        public DefaultableBoolean ShowTabListButton { get; set; }

        public UltraWinTabs.TabOrientation TabOrientation { get; set; }

        /// <summary>Kept as set: the tab buttons here show their text horizontally.</summary>
        public UltraWinTabs.TextOrientation TextOrientation { get; set; }

        /// <summary>The selected tab (a tab control's active tab is its selected one).</summary>
        public UltraTab ActiveTab
        {
            get { return SelectedTab; }
            set { SelectedTab = value; }
        }

        // How the tabs are laid out, sized and scrolled: kept as set, the tabs stay one row of buttons.
        public bool AllowTabClosing { get; set; }

        public int MaxVisibleTabRows { get; set; }

        public UIElementButtonStyle ScrollButtonStyle { get; set; }

        public UltraWinTabs.ScrollButtonTypes ScrollButtonTypes { get; set; }

        public UltraWinTabs.TabLayoutStyle TabLayoutStyle { get; set; }

        public Size TabSize { get; set; }

        /// <summary>Scrolls the row of tabs: all of them are shown, so there is nothing to scroll.</summary>
        public void Scroll(UltraWinTabs.ScrollType scrollType)
        {
        }

        public ViewStyle ViewStyle { get; set; }

        public Color BackColorInternal
        {
            get { return BackColor; }
            set { BackColor = value; }
        }

        /// <summary>Raised with SelectedTabChanged: the selected tab is also the active one.</summary>
        public event ActiveTabChangedEventHandler ActiveTabChanged;

        public UltraTab SelectedTab
        {
            get { return selectedTab; }
            set
            {
                if (ReferenceEquals(value, selectedTab))
                {
                    return;
                }

                if (value != null && SelectedTabChanging != null)
                {
                    var changing = new SelectedTabChangingEventArgs(value);
                    SelectedTabChanging(this, changing);
                    if (changing.Cancel) return;
                }

                UltraTab previous = selectedTab;
                selectedTab = value;
                ShowSelection();
                SelectedTabChanged?.Invoke(this, new SelectedTabChangedEventArgs(selectedTab, previous));
                if (selectedTab != null) ActiveTabChanged?.Invoke(this, new ActiveTabChangedEventArgs(selectedTab, previous));
            }
        }

        internal void PageAdded(UltraTab tab)
        {
            if (tab.TabPage != null)
            {
                tab.TabPage.Dock = DockStyle.Fill;
                if (!Controls.Contains(tab.TabPage))
                {
                    Controls.Add(tab.TabPage);
                }
            }
        }

        internal void PageRemoved(UltraTab tab)
        {
            if (tab.TabPage != null)
            {
                tab.TabPage.Visible = false;
            }

            if (tab == selectedTab)
            {
                selectedTab = null;
            }
        }

        /// <summary>Shows a button per visible tab and the selected tab's page.</summary>
        internal void ShowTabs()
        {
            if (selectedTab != null && !selectedTab.Visible)
            {
                selectedTab = null;
            }

            if (selectedTab == null)
            {
                foreach (UltraTab tab in Tabs)
                {
                    if (tab.Visible)
                    {
                        SelectedTab = tab;
                        break;
                    }
                }
            }

            ShowSelection();
            header.Controls.Clear();
            foreach (UltraTab tab in Tabs)
            {
                if (!tab.Visible)
                {
                    continue;
                }

                UltraTab shown = tab;
                // A tab without text still shows a header to click.
                var button = new Button { Text = tab.Text, AutoSize = true, MinimumSize = new Size(40, 0), Enabled = tab.Enabled, FlatStyle = FlatStyle.Flat, Tag = tab };
                Mark(button);
                button.Click += (sender, e) => SelectedTab = shown;
                // The pointer over a tab's header is over its tab item element; a click there is the tab control's.
                button.MouseEnter += (sender, e) => MouseEnterElement?.Invoke(this, new UIElementEventArgs(new UltraWinTabs.TabItemUIElement(shown)));
                button.MouseLeave += (sender, e) => MouseLeaveElement?.Invoke(this, new UIElementEventArgs(new UltraWinTabs.TabItemUIElement(shown)));
                button.MouseUp += (sender, e) => OnMouseClick(e);
                header.Controls.Add(button);
            }

            header.SendToBack();
        }

        /// <summary>Shows the selected tab's page and marks its button; the buttons stay, so that a clicked one stays under
        /// the pointer. The focus moves from a button to the tab control, as a click on a tab gives it, so that it does not
        /// stay with a removed button and the page's controls can take it.</summary>
        private void ShowSelection()
        {
            if (header.ContainsFocus)
            {
                Focus();
            }

            foreach (UltraTab tab in Tabs)
            {
                if (tab.TabPage != null)
                {
                    tab.TabPage.Visible = tab == selectedTab;
                    if (tab == selectedTab)
                    {
                        tab.TabPage.BringToFront();
                    }
                }
            }

            foreach (Button button in header.Controls)
            {
                Mark(button);
            }
        }

        /// <summary>The selected tab's header stands out by its border's colour and its background (Mono draws a flat
        /// button's border 1 px wide whatever its size).</summary>
        private void Mark(Button button)
        {
            bool selected = button.Tag == selectedTab;
            button.FlatAppearance.BorderColor = selected ? SystemColors.Highlight : SystemColors.ControlDark;
            button.BackColor = selected ? SystemColors.Window : SystemColors.Control;
        }

        /// <summary>The selected page fills the rest once the control is shown, also where the designer resumed its
        /// layout without performing it.</summary>
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            PerformLayout();
        }

        /// <summary>The hidden pages take the shown page's place, so that their controls are laid out as they show.</summary>
        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            Control shown = selectedTab?.TabPage;
            foreach (UltraTab tab in Tabs)
                if (shown != null && tab.TabPage != null && tab.TabPage != shown)
                {
                    tab.TabPage.Bounds = shown.Bounds;
                    tab.TabPage.PerformLayout();
                }
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
        /// <summary>Kept as set; the tabs draw as the platform's.</summary>
        public Appearance Appearance { get; set; }

        /// <summary>Kept as set.</summary>
        public UltraTabControlStyle Style { get; set; }

        /// <summary>Kept as set.</summary>
        public UIElementButtonStyle TabButtonStyle { get; set; }

        /// <summary>Kept as set.</summary>
        public int TabsPerRow { get; set; }
    }
}
