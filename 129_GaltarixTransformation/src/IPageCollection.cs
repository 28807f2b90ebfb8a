using System.Collections.Generic;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    /// <summary>
    /// The pages of a document, in page order.
    /// </summary>
    public interface IPageCollection : IEnumerable<IPageInfo>, System.ComponentModel.IBindingList
    {
        new int Count { get; }

        new IPageInfo this[int index] { get; }
    }
}
