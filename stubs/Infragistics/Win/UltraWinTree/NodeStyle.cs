// Stand-in for Infragistics.Win.UltraWinTree.NodeStyle: how a node is drawn.

namespace Infragistics.Win.UltraWinTree
{
    public enum NodeStyle
    {
        Default, Standard, CheckBox, OptionButton
    }
}
