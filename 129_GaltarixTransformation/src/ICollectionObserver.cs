/*
 * Disposable contract exposing an observable document collection whose change events callers can
 * subscribe to.
 */
using System;
using System.Collections.ObjectModel;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    public interface ICollectionObserver : IDisposable
    {
        ObservableCollection<IDocument> DocumentsCollection { get; }
    }
}
