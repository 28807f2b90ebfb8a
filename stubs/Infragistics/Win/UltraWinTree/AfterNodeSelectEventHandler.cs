// Stand-in for Infragistics.Win.UltraWinTree.AfterNodeSelectEventHandler: the handler of a tree's AfterSelect event.
namespace Infragistics.Win.UltraWinTree
{
    public delegate void AfterNodeSelectEventHandler(object sender, SelectEventArgs e);
}
