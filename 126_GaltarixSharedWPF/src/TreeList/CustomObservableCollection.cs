using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Galtarix.Shared.WPF.TreeList
{
    /// <summary>
    /// The rows of a TreeList: inserts and removes the rows below a node.
    /// </summary>
    public class CustomObservableCollection<T> : ObservableCollection<T>
    {
        /// <summary>Inserts the items right after the given item, in their order.</summary>
        public void InsertRange(T after, IEnumerable<T> items)
        {
            int index = IndexOf(after) + 1;
            foreach (var item in items)
            {
                Insert(index++, item);
            }
        }

        /// <summary>Removes count items right after the given item.</summary>
        public void RemoveRange(T after, int count)
        {
            int index = IndexOf(after) + 1;
            for (int i = 0; i < count && index < Count; i++)
            {
                RemoveAt(index);
            }
        }
    }
}
