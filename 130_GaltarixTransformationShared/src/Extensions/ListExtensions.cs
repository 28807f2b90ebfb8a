using System.Collections.Generic;

namespace Galtarix.Transformation.Shared.Extensions
{
  public static class ListExtensions
  {
    /// <summary>
    /// Removes count items starting at index, as List.RemoveRange does.
    /// </summary>
    public static void RemoveRange<T>(this IList<T> list, int index, int count)
    {
      for (var i = 0; i < count; i++)
        list.RemoveAt(index);
    }
  }
}
