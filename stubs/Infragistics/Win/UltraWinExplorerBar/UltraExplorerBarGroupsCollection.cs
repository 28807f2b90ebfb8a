// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroupsCollection: the groups of a bar, by index
// or key.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBarGroupsCollection : IEnumerable<UltraExplorerBarGroup>
    {
        private readonly List<UltraExplorerBarGroup> groups = new List<UltraExplorerBarGroup>();
        private readonly UltraExplorerBar bar;

        internal UltraExplorerBarGroupsCollection(UltraExplorerBar bar)
        {
            this.bar = bar;
        }

        public int Count
        {
            get { return groups.Count; }
        }

        public UltraExplorerBarGroup this[int index]
        {
            get { return groups[index]; }
        }

        /// <summary>The group of the key (also "Groups.Item(key)" in VB), or null.</summary>
        public UltraExplorerBarGroup this[string key]
        {
            // Unlike this stub, Infragistics throws on an unknown key.
            get { return groups.Find(g => g.Key == key); }
        }

        public void AddRange(UltraExplorerBarGroup[] newGroups)
        {
            foreach (UltraExplorerBarGroup group in newGroups)
            {
                group.Bar = bar;
                // Infragistics rejects a duplicate key; here it is added and the key indexer finds
                // the first.
                groups.Add(group);
            }

            bar.ShowGroups();
        }

        public IEnumerator<UltraExplorerBarGroup> GetEnumerator()
        {
            return groups.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        public int IndexOf(UltraExplorerBarGroup group)
        {
            return groups.IndexOf(group);
        }
    }
}
