/*
 * Default drop policy and executor for items controls. IsDropAllowed rejects targets that are not
 * items controls, and, when the target has a list, dragged items that do not fit its element type.
 * Drop repeats the type check and, on a move, removes the items from the source. When source and
 * target are the same control it corrects the index, then inserts into the target and puts items
 * back on failure. GetAdornerMessage builds the localized feedback text, and Instance shares one
 * default processor.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Documents;

namespace Galtarix.Shared.WPF.DragDrop
{
  public class DropProcessor : IDropProcessor
  {
    public virtual DropAdorner GetDropAdorner(IDropData data, AdornerLayer adornerLayer)
    {
      return new DropInsertionAdorner(data, adornerLayer);
    }

    public virtual bool IsDropAllowed(IDropData data)
    {
      if (!data.IsTargetAnItemsControl)
      {
        return false;
      }

      IEnumerable targetItemsSource = data.TargetItemsSource;
      if (data.DraggedData == null)
      {
        return false;
      }

      if (targetItemsSource != null)
      {
        // A dragged list is judged by its first element's type and a single object by its own
        // type; a List<Order> gives Order.
        Type draggedDataType = data.DraggedData.GetType().GetInterface("IList`1") != null
          ? ((IList)data.DraggedData)[0].GetType()
          : data.DraggedData.GetType();
        Type collectionType = targetItemsSource.GetType();
        Type genericEnumerableType = collectionType.GetInterface("IList`1");

        // A generic target list must accept that type, so List<object> takes anything and
        // List<string> refuses an int. A non-generic target only has to be an IList.
        if (genericEnumerableType != null)
        {
          return genericEnumerableType.GetGenericArguments()[0].IsAssignableFrom(draggedDataType);
        }

        return typeof(IList).IsAssignableFrom(collectionType);
      }

      return true;
    }

    public virtual string GetDropTargetName(IDropData data)
    {
      // The item under the drop point names the target when present; otherwise its container does.
      return (data.TargetItemDataContext ?? data.TargetParentDataContext).GetType().Name;
    }

    public virtual DragDropEffects GetDropDefaultOperation(IDropData data)
    {
      return DragDropEffects.Move;
    }

    public virtual DragDropEffects GetDropAllowedOperation(IDropData data)
    {
      return DragDropEffects.All;
    }

    public virtual void Drop(IDropData data)
    {
      if (!data.IsTargetAnItemsControl || data.TargetItemsSource == null)
      {
        return;
      }

      // The target's element type comes from its IEnumerable<T> interface, with
      // Utilities.GetItemType as the fallback for non-generic collections.
      Type itemType =
              data.TargetItemsSource.GetType()
                    .GetInterfaces()
                    .Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(System.Collections.Generic.IEnumerable<>))
                    .Select(i => i.GetGenericArguments()[0])
                    .FirstOrDefault();

      if (itemType == null)
      {
        itemType = Utilities.GetItemType(data.TargetItemsSource);
      }

      Type draggedType = data.DraggedData.GetType()
                             .GetInterfaces()
                             .Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(System.Collections.Generic.IEnumerable<>))
                             .Select(i => i.GetGenericArguments()[0])
                             .FirstOrDefault();

      // An untyped or object-typed dragged value is resolved further: a collection by its item
      // type from Utilities, anything else by its own runtime type.
      if (draggedType == null || draggedType == typeof(object))
      {
        if (data.DraggedData is IEnumerable)
        {
          draggedType = Utilities.GetItemType(data.DraggedData as IEnumerable);
        }
        else
          draggedType = data.DraggedData.GetType();
      }

      // On a type mismatch the drop ends silently and the source is left as it was.
      if (!itemType.IsAssignableFrom(draggedType))
      {
        return;
      }

      // Both start at -1, so the catch can tell whether a removal happened and whether the target
      // count was read before the insert.
      int removeIndex = -1;
      int targetCount = -1;
      try
      {
        int targetIndex = data.InsertionIndex;

        if ((data.Operation & DragDropEffects.Move) != 0)
        {
          removeIndex = Utilities.RemoveItemsFromItemsControl(data.SourceItemsSource, data.DraggedData);
          if (data.DraggedData is System.Collections.ICollection && removeIndex != -1 && data.IsTargetControlEqualToSourceControl && removeIndex < targetIndex)
          {
            // Within one control, when removed items lay above the target, the index moves back by
            // the dragged count minus one. For example, 3 items at index 7 give 5, and the step
            // below can take it to 4.
            targetIndex = targetIndex - (((System.Collections.ICollection)data.DraggedData).Count - 1);
          }
        }

        // After a removal inside one control, an index above the removed position drops by one.
        // For one item with removeIndex 0 and InsertionIndex 3, targetIndex becomes 2.
        if (removeIndex != -1 && data.IsTargetControlEqualToSourceControl)
        {
          if (removeIndex < targetIndex)
          {
            targetIndex--;
          }
        }

        // The count before inserting lets the catch work out how many items already arrived.
        targetCount = ((IList)data.TargetItemsSource).Count;
        Utilities.InsertItemsInItemsControl(data.TargetItemsSource, data.DraggedData, targetIndex);
      }
      catch (Exception ex)
      {
        // Errors are shown, not rethrown. Items that a move removed and the insert did not place go
        // back into the source, from the first removed index on.
        if (removeIndex != -1)
        {
          int inserted = targetCount == -1 ? 0 : ((IList)data.TargetItemsSource).Count - targetCount;
          Utilities.InsertItemsInItemsControl(data.SourceItemsSource, Utilities.ItemsOf(data.DraggedData).Cast<object>().Skip(inserted).ToList(), removeIndex);
        }
        MessageBox.Show(ex.Message, "Failure in drag and drop", MessageBoxButton.OK, MessageBoxImage.Exclamation);
      }
    }

    /// <summary>
    /// One shared default processor, held in a static field of a nested class.
    /// </summary>
    public static IDropProcessor Instance
    {
      get
      {
        return Singleton.Object;
      }
    }

    private static class Singleton
    {
      internal static readonly DropProcessor Object = new DropProcessor();
    }

    /// <summary>
    /// operation is the allowed set and data.Operation is the requested one. A requested Move with
    /// Move allowed and a target item of type Order gives the MoveTo text, a space and Order. Any
    /// request other than exactly Move or Copy, such as Move|Copy, yields an empty string.
    /// </summary>
    public virtual string GetAdornerMessage(DragDropEffects operation, IDropData data)
    {
      string targetName = GetDropTargetName(data);
      bool isCopyAllowed = (operation & DragDropEffects.Copy) == DragDropEffects.Copy;
      bool isMoveAllowed = (operation & DragDropEffects.Move) == DragDropEffects.Move;

      if (data.Operation == DragDropEffects.Move)
      {
        return isMoveAllowed ? DragDrop_lng.MoveTo + " " + targetName :
                               DragDrop_lng.MoveToNotAllowed + " " + targetName;
      }
      if (data.Operation == DragDropEffects.Copy)
      {
        return isCopyAllowed ? DragDrop_lng.CopyTo + " " + targetName :
                               DragDrop_lng.CopyToNotAllowed + " " + targetName;
      }

      return string.Empty;
    }
  }
}
