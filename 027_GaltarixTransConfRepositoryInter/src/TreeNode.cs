using System.Collections.Generic;

namespace Galtarix.TransConf.Repository.Interface
{
    /// <summary>
    /// Generic tree node; Children may be null and is not set by default.
    /// </summary>
    public class TreeNode<T>
    {
        /// <summary>
        /// Current element
        /// </summary>
        public T Element { get; set; }

        /// <summary>
        /// Child elements
        /// </summary>
        public IList<TreeNode<T>> Children { get; set; }
    }
}
