using System.Windows.Controls;

namespace Galtarix.Shared.WPF.TreeList
{
    /// <summary>
    /// The container of a TreeNode row in a TreeList.
    /// </summary>
    public class TreeListItem : ListViewItem
    {
    }
}
