// Stand-in for Infragistics.Win.UltraWinToolbars.ToolsCollection: the tools of a toolbars manager, a
// toolbar or a menu, in order.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolsCollection : IEnumerable<ToolBase>
    {
        private readonly List<ToolBase> tools = new List<ToolBase>();

        public int Count
        {
            get { return tools.Count; }
        }

        public ToolBase this[int index]
        {
            get { return tools[index]; }
        }

        /// <summary>The tool of that key; a key that no tool has throws.</summary>
        public ToolBase this[string key]
        {
            get
            {
                ToolBase tool = Find(key);
                if (tool == null)
                {
                    throw new KeyNotFoundException("No tool has the key " + key + ".");
                }

                return tool;
            }
        }

        internal ToolBase Find(string key)
        {
            return tools.Find(t => t.Key == key);
        }

        public void AddRange(ToolBase[] newTools)
        {
            tools.AddRange(newTools);
        }

        public IEnumerator<ToolBase> GetEnumerator()
        {
            return tools.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
