using System.ComponentModel;

namespace Galtarix.Transformation
{
    /// <summary>
    /// A list change that carries the item that was added, deleted, moved or changed.
    /// </summary>
    public class ExtendedListChangedEventArgs : ListChangedEventArgs
    {
        public ExtendedListChangedEventArgs(ListChangedType listChangedType, object item, int newIndex)
            : base(listChangedType, newIndex)
        {
            Item = item;
        }

        public ExtendedListChangedEventArgs(ListChangedType listChangedType, object item, int newIndex, int oldIndex)
            : base(listChangedType, newIndex, oldIndex)
        {
            Item = item;
        }

        public object Item { get; }
    }
}
