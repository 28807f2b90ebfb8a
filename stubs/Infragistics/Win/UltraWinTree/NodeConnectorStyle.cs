// Stand-in for Infragistics.Win.UltraWinTree.NodeConnectorStyle: the lines drawn between nodes.

namespace Infragistics.Win.UltraWinTree
{
    public enum NodeConnectorStyle
    {
        Default, None, Dotted, Dashed, Solid, Inset
    }
}
