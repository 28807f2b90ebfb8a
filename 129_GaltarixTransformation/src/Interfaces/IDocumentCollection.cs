using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Galtarix.Transformation.Interfaces
{
    /// <summary>
    /// The documents of a subset or folder, in order; it reports additions, removals and moves.
    /// As a plain list too, it answers for any tree item.
    /// </summary>
    public interface IDocumentCollection : IList<IDocument>, IBindingList, IDisposable
    {
        new int Count { get; }

        new IDocument this[int index] { get; set; }

        new bool IsReadOnly { get; }

        new void RemoveAt(int index);

        new void Clear();

        new event ListChangedEventHandler ListChanged;

        /// <summary>
        /// The view of the documents that lists show: the collection's default view, with the
        /// filter and sorting that the lists set on it.
        /// </summary>
        ICollectionView FilteredAndSorted { get; }

        event DocumentCollection.BeforeDocumentRemovedDelegate BeforeDocumentRemoved;

        void InternalMoveDocument(IDocument document, int newIndex);
    }
}
