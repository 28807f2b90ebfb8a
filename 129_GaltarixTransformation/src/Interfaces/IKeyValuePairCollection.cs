using System.Collections.Generic;
using System.ComponentModel;

namespace Galtarix.Transformation.Interfaces
{
    /// <param name="sender">The object that raised the event.</param>
    /// <param name="e">The <see cref="ListChangedEventArgs" /> instance containing the event data.</param>
    public delegate void ListChanged(object sender, ListChangedEventArgs e);

    /// <seealso cref="System.ComponentModel.IBindingList" />
    /// <seealso cref="System.Collections.IList" />
    /// <seealso cref="System.Collections.ICollection" />
    /// <seealso cref="System.Collections.IEnumerable" />
    /// <seealso cref="System.ComponentModel.INotifyPropertyChanged" />
    public interface IKeyValuePairCollection : IBindingList, System.Collections.IList, System.Collections.ICollection, System.Collections.IEnumerable, INotifyPropertyChanged
    {
        /// <summary>
        /// Gets the keys.
        /// </summary>
        /// <value>
        /// The keys.
        /// </value>
        List<string> Keys { get; }

        /// <summary>
        /// Gets the values.
        /// </summary>
        /// <value>
        /// The values.
        /// </value>
        List<string> Values { get; }

        /// <summary>
        /// Item indexer.
        /// </summary>
        /// <param name="key">Name of the key.</param>
        /// <returns></returns>
        string this[string key] { get; set; }

        /// <summary>
        /// Item which key-value pair will be returned.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <returns></returns>
        IKeyValuePair this[int key] { get; }

        /// <summary>
        /// Adds the specified key name.
        /// </summary>
        /// <param name="keyName">Name of the key.</param>
        /// <param name="keyValue">The value.</param>
        void Add(string keyName, string keyValue);

        /// <summary>
        /// Determines whether the specified key name contains key.
        /// </summary>
        /// <param name="keyName">Name of the key.</param>
        /// <returns>
        ///   <c>true</c> if the specified key name contains key; otherwise, <c>false</c>.
        /// </returns>
        bool Contains(string keyName);

        /// <summary>
        /// Removes the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        void Remove(string key);

    }
}
