// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabsCollection: the tabs of a tab control, in
// the order shown, found by index or by key.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinTabControl
{
    public class UltraTabsCollection : IEnumerable<UltraTab>
    {
        private readonly List<UltraTab> tabs = new List<UltraTab>();
        private readonly UltraTabControl owner;

        internal UltraTabsCollection(UltraTabControl owner)
        {
            this.owner = owner;
        }

        public int Count
        {
            get { return tabs.Count; }
        }

        public UltraTab this[int index]
        {
            get { return tabs[index]; }
        }

        public UltraTab this[string key]
        {
            get { return tabs.Find(tab => tab.Key == key); }
        }

        public int IndexOf(UltraTab tab)
        {
            return tabs.IndexOf(tab);
        }

        public bool Exists(string key)
        {
            return this[key] != null;
        }

        public UltraTab Add(string key)
        {
            return Add(key, key);
        }

        public void Clear()
        {
            while (tabs.Count > 0)
            {
                RemoveAt(tabs.Count - 1);
            }
        }

        public UltraTab Add(string key, string text)
        {
            var tab = new UltraTab { Key = key, Text = text, TabPage = new UltraTabPageControl() };
            AddRange(new[] { tab });
            return tab;
        }

        public void AddRange(UltraTab[] newTabs)
        {
            foreach (UltraTab tab in newTabs)
            {
                tab.TabControl = owner;
                tabs.Add(tab);
                owner.PageAdded(tab);
            }

            owner.ShowTabs();
        }

        /// <summary>A new tab with its page at the index.</summary>
        public UltraTab Insert(int index)
        {
            var tab = new UltraTab { Key = string.Empty, TabPage = new UltraTabPageControl(), TabControl = owner };
            tabs.Insert(index, tab);
            owner.PageAdded(tab);
            owner.ShowTabs();
            return tab;
        }

        public void RemoveAt(int index)
        {
            UltraTab tab = tabs[index];
            tabs.RemoveAt(index);
            owner.PageRemoved(tab);
            tab.TabControl = null;
            owner.ShowTabs();
        }

        public IEnumerator<UltraTab> GetEnumerator()
        {
            return tabs.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
