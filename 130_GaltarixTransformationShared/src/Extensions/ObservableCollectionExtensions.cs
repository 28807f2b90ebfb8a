/*
 * Adds items to an ObservableCollection without nulls or repeats, and reorders it in place with
 * Move calls instead of rebuilding it. Each Sort variant builds an ordered copy with OrderBy and
 * then moves each element to its index in that copy. The private comparers wrap a Comparison
 * delegate so OrderBy can use it.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;

namespace Galtarix.Transformation.Shared.Extensions
{
  public static class ObservableCollectionExtensions
  {
    public static void AddRangeUnique<T>(this ObservableCollection<T> collection, IEnumerable<T> items) where T : class
    {
      if (items == null)
        return;

      // Where is lazy, so Contains runs again as each item is added, and a repeat inside items is
      // skipped too.
      var list = items.Where(item => !collection.Contains(item));
      foreach (var uniqueItem in list)
        collection.AddUnique(uniqueItem);
    }

    public static void AddUnique<T>(this ObservableCollection<T> collection, T item) where T : class
    {
      if (item == null)
        return;

      if (collection.Contains(item))
        return;

      collection.Add(item);
    }

    public static void Sort<T>(this ObservableCollection<T> collection, Comparison<T> comparison)
    {
      var comparer = new Comparer<T>(comparison);
      var tmpList = collection.OrderBy(x => x, comparer).ToList();
      // For example, [3,1,2] sorted ascending: 1 moves to index 0, giving [1,3,2], then 2 moves to
      // index 1, giving [1,2,3].
      for (var i = 0; i < tmpList.Count(); i++)
        collection.Move(collection.IndexOf(tmpList[i]), i);
    }

    public static void DescendingSort<T>(this ObservableCollection<T> collection, Comparison<T> comparison)
    {
      var comparer = new ReverseComparer<T>(comparison);
      var tmpList = collection.OrderBy(x => x, comparer).ToList();
      for (var i = 0; i < tmpList.Count(); i++)
        collection.Move(collection.IndexOf(tmpList[i]), i);
    }

    public static void AddSorted<T>(this IList<T> list, T item, IComparer<T> comparer)
    {
      var count = 0;
      // Stops at the first element not less than item, so item goes before equal ones. For
      // example, inserting 4 into [1,3,5] stops at index 2, giving [1,3,4,5].
      while (count < list.Count && comparer.Compare(list[count], item) < 0)
      {
        count++;
      }
      list.Insert(count, item);
    }

    public static void Sort<T>(this ObservableCollection<T> collection, IComparer<T> comparer)
    {
      var tmpList = collection.OrderBy(x => x, comparer).ToList();
      for (var i = 0; i < tmpList.Count(); i++)
        collection.Move(collection.IndexOf(tmpList[i]), i);
    }

    private class Comparer<T> : IComparer<T>
    {
      private readonly Comparison<T> _comparison;

      public Comparer(Comparison<T> comparison)
      {
        _comparison = comparison;
      }

      public int Compare(T x, T y)
      {
        return _comparison(x, y);
      }
    }

    private class ReverseComparer<T> : IComparer<T>
    {
      private readonly Comparison<T> _comparison;

      public ReverseComparer(Comparison<T> comparison)
      {
        _comparison = comparison;
      }

      public int Compare(T x, T y)
      {
        // Negating the result reverses the order, so OrderBy gives a descending sequence.
        return -_comparison(x, y);
      }
    }
  }
}
