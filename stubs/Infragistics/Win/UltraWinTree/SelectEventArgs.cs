// Stand-in for Infragistics.Win.UltraWinTree.SelectEventArgs: the nodes selected when a tree's selection changed.
using System;

namespace Infragistics.Win.UltraWinTree
{
    public class SelectEventArgs : EventArgs
    {
        public SelectEventArgs(SelectedNodesCollection newSelections)
        {
            NewSelections = newSelections;
        }

        public SelectedNodesCollection NewSelections { get; }
    }
}
