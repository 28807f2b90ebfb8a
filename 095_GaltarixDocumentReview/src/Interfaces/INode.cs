using System.ComponentModel;

namespace Galtarix.DocumentReview.Interfaces
{
    /// <summary>
    /// Base interface for all nodes.
    /// </summary>
    public interface INode : INotifyPropertyChanged
    {
        /// <summary>
        /// Node is a problem
        /// </summary>
        bool IsProblem { get; set; }

        /// <summary>
        /// Selected page index in view.
        /// </summary>
        int SelectedPageIndex { get; set; }
    }
}
