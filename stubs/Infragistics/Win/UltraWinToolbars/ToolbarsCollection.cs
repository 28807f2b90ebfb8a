// Stand-in for Infragistics.Win.UltraWinToolbars.ToolbarsCollection: the toolbars of a toolbars manager.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolbarsCollection : IEnumerable<UltraToolbar>
    {
        private readonly List<UltraToolbar> toolbars = new List<UltraToolbar>();

        public int Count
        {
            get { return toolbars.Count; }
        }

        public UltraToolbar this[int index]
        {
            get { return toolbars[index]; }
        }

        /// <summary>The toolbar with the key (also "Toolbars(key)" in VB), or null.</summary>
        public UltraToolbar this[string key]
        {
            // An unknown key gives null in this stub, unlike the Infragistics collection, which
            // throws.
            get { return toolbars.Find(t => t.Key == key); }
        }

        public void AddRange(UltraToolbar[] newToolbars)
        {
            toolbars.AddRange(newToolbars);
        }

        public IEnumerator<UltraToolbar> GetEnumerator()
        {
            return toolbars.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
