using System;

namespace Galtarix.Shared.WPF.TreeList
{
    /// <summary>
    /// Asks the owner of a tree node whether the node has children (before they are made).
    /// </summary>
    public class NodeHasChildrenEventArgs : EventArgs
    {
        public bool HasChildren { get; set; }
    }
}
