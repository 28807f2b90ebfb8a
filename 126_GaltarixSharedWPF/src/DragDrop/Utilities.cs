using System.Collections;
using System.Linq;

namespace Galtarix.Shared.WPF.DragDrop
{
  /// <summary>
  /// List operations of a drop on the items sources of the source and target controls.
  /// </summary>
  public static class Utilities
  {
    /// <summary>
    /// The type of the first item, or object for an empty sequence.
    /// </summary>
    public static System.Type GetItemType(IEnumerable enumerable)
    {
      var first = enumerable?.Cast<object>().FirstOrDefault(item => item != null);
      return first != null ? first.GetType() : typeof(object);
    }

    /// <summary>
    /// Removes the dragged item (or each item of a dragged list) from the source; returns the
    /// index of the first removed item, or -1 if nothing was removed.
    /// </summary>
    public static int RemoveItemsFromItemsControl(IEnumerable itemsSource, object draggedData)
    {
      var list = itemsSource as IList;
      if (list == null)
      {
        return -1;
      }

      var removeIndex = -1;
      foreach (var item in ItemsOf(draggedData))
      {
        var index = list.IndexOf(item);
        if (index < 0)
        {
          continue;
        }

        if (removeIndex == -1 || index < removeIndex)
        {
          removeIndex = index;
        }

        list.RemoveAt(index);
      }

      return removeIndex;
    }

    /// <summary>
    /// Inserts the dragged item (or the items of a dragged list, in order) at the index; an index
    /// outside the list appends.
    /// </summary>
    public static void InsertItemsInItemsControl(IEnumerable itemsSource, object draggedData, int insertionIndex)
    {
      var list = (IList)itemsSource;
      if (insertionIndex < 0 || insertionIndex > list.Count)
      {
        insertionIndex = list.Count;
      }

      foreach (var item in ItemsOf(draggedData))
      {
        list.Insert(insertionIndex++, item);
      }
    }

    internal static IEnumerable ItemsOf(object draggedData)
    {
      return draggedData is IList ? ((IList)draggedData).Cast<object>().ToList() : (IEnumerable)new[] { draggedData };
    }
  }
}
