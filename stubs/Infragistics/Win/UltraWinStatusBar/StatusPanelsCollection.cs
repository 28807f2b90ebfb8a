// Stand-in for Infragistics.Win.UltraWinStatusBar.StatusPanelsCollection: the panels of a status bar, in order.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinStatusBar
{
    public class StatusPanelsCollection : IEnumerable<UltraStatusPanel>
    {
        private readonly List<UltraStatusPanel> panels = new List<UltraStatusPanel>();
        private readonly UltraStatusBar statusBar;

        internal StatusPanelsCollection(UltraStatusBar statusBar)
        {
            this.statusBar = statusBar;
        }

        public int Count
        {
            get { return panels.Count; }
        }

        public UltraStatusPanel this[int index]
        {
            get { return panels[index]; }
        }

        /// <summary>The panel of that Key (null where there is none).</summary>
        public UltraStatusPanel this[string key]
        {
            get { return panels.Find(panel => panel.Key == key); }
        }

        public void AddRange(UltraStatusPanel[] newPanels)
        {
            foreach (UltraStatusPanel panel in newPanels)
            {
                panel.Changed += (sender, e) => statusBar.Invalidate();
                panels.Add(panel);
            }
            statusBar.Invalidate();
        }

        public IEnumerator<UltraStatusPanel> GetEnumerator()
        {
            return panels.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
