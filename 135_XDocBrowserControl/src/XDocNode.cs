using System.Collections.Generic;
using System.Windows.Forms;
using Galtarix.Memphis.Utils;

namespace Galtarix.XDocBrowser.Control
{
    /// <summary>What the viewer shows when a node of the XDoc tree is selected.</summary>
    public enum Highlighting
    {
        /// <summary>Nothing.</summary>
        No,
        /// <summary>The whole page of each highlighting set.</summary>
        Page,
        /// <summary>The rectangle of each highlighting set.</summary>
        Rectangle,
        /// <summary>What the node's children show.</summary>
        Childs
    }

    /// <summary>
    /// A node of the browsable tree of a document: its label, the engine object it stands for (Tag, shown in a
    /// property grid), how the viewer highlights it, and the script expression that reaches the object from its
    /// parent (ScriptString).
    /// </summary>
    public class XDocNode : TreeNode
    {
        private readonly List<HighlightInfo> highlightingSets = new List<HighlightInfo>();

        public XDocNode(string text, object value, Highlighting highlightType) : base(text)
        {
            Tag = value;
            HighlightType = highlightType;
        }

        public Highlighting HighlightType { get; set; }

        public string ScriptString { get; set; }

        public IList<HighlightInfo> HighlightingSets
        {
            get { return highlightingSets.AsReadOnly(); }
        }

        public void AddHighlightingSet(HighlightInfo highlightInfo)
        {
            highlightingSets.Add(highlightInfo);
        }
    }
}
