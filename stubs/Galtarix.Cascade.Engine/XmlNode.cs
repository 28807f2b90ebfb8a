// Stand-in for the native document engine: the application's node of a project file (CscXmlNode), which the project
// hands to its OnSave handlers to fill and, saved with the project, to its OnLoad handlers to read. A node has its
// content and its child nodes, each made under a key and found by it.
using System;
using System.Linq;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Engine
{
    internal class CscXmlNodeClass : EngineCollection, CscXmlNode
    {
        public string Content { get => Get<string>("Content"); set => Set("Content", value); }

        public CscXmlNode CreateChild(string Key)
        {
            var child = new CscXmlNodeClass();
            child.Values["Name"] = Key;
            return (CscXmlNode)AddItem(child, -1);
        }

        public CscXmlNodes FilterChildNodes(string Key)
        {
            var nodes = new CscXmlNodesClass();
            nodes.Items.AddRange(Items.Where(node => string.Equals(((EngineObject)node).NameOf(), Key, StringComparison.Ordinal)));
            return nodes;
        }
    }

    internal class CscXmlNodesClass : EngineCollection, CscXmlNodes
    {
        public int Count => Items.Count;

        public CscXmlNode this[int Index] => (CscXmlNode)Items[Index];
    }
}
