/*
 * Compares two elements by comparing a key taken from each one. For example, with s => s.Length,
 * "abc" ranks after "de" because 3 > 2. The selector runs on both arguments at every comparison,
 * and a null key comparer falls back to Comparer<TKey>.Default.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Transformation.Shared.Extensions
{
  public class ProjectionComparer<TElement, TKey> : IComparer<TElement>
  {
    private readonly Func<TElement, TKey> _keySelector;
    private readonly IComparer<TKey> _comparer;

    public ProjectionComparer(Func<TElement, TKey> keySelector, IComparer<TKey> comparer)
    {
      _keySelector = keySelector;
      _comparer = comparer ?? Comparer<TKey>.Default;
    }

    public ProjectionComparer(Func<TElement, TKey> keySelector)
    {
      _keySelector = keySelector;
      _comparer = Comparer<TKey>.Default;
    }

    public int Compare(TElement x, TElement y)
    {
      var xKey = _keySelector(x);
      var yKey = _keySelector(y);
      return _comparer.Compare(xKey, yKey);
    }
  }
}
