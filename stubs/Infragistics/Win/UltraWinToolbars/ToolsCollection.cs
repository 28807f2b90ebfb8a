// Stand-in for Infragistics.Win.UltraWinToolbars.ToolsCollection: the tools of a toolbars manager, a
// toolbar or a menu, in order.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinToolbars
{
    public class ToolsCollection : IEnumerable<ToolBase>
    {
        private readonly List<ToolBase> tools = new List<ToolBase>();
        private readonly UltraToolbarsManager manager;

        public ToolsCollection()
        {
        }

        /// <summary>The manager's own tools: each tool added here belongs to that manager.</summary>
        internal ToolsCollection(UltraToolbarsManager manager)
        {
            this.manager = manager;
        }

        public int Count
        {
            get { return tools.Count; }
        }

        public ToolBase this[int index]
        {
            get { return tools[index]; }
        }

        /// <summary>The tool with the key (also "Tools(key)" in VB); keys are compared ignoring case, as the grid's columns.</summary>
        public ToolBase this[string key]
        {
            get { return tools.Find(t => string.Equals(t.Key, key, System.StringComparison.OrdinalIgnoreCase)); }
        }

        public void AddRange(ToolBase[] newTools)
        {
            foreach (ToolBase tool in newTools) Add(tool);
        }

        public void Add(ToolBase tool)
        {
            if (manager != null) tool.Manager = manager;
            tools.Add(tool);
        }

        /// <summary>Places the manager's tools of these keys here, in order (a menu's items).</summary>
        public void AddToolRange(string[] keys)
        {
            foreach (string key in keys) tools.Add(new ButtonTool(key));
        }

        /// <summary>Places the manager's tool of the key here (a menu's item).</summary>
        public ToolBase AddTool(string key)
        {
            return InsertTool(tools.Count, key);
        }

        public ToolBase InsertTool(int index, string key)
        {
            var tool = new ButtonTool(key);
            tools.Insert(index, tool);
            return tool;
        }

        public bool Exists(string key)
        {
            return this[key] != null;
        }

        public void Remove(ToolBase tool)
        {
            tools.Remove(tool);
        }

        public void RemoveAt(int index)
        {
            tools.RemoveAt(index);
        }

        public void Clear()
        {
            tools.Clear();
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
