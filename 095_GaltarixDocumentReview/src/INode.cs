using System.ComponentModel;

namespace Galtarix.DocumentReview
{
    /// <summary>Provides an interface for node functionality.</summary>
    public interface INode: INotifyPropertyChanged
    {
        /// <summary>Gets or sets whether the node is a problem.</summary>
        /// <value><c>true</c> if the node is a problem; otherwise, <c>false</c>.</value>
        bool IsProblem { get; set; }

        /// <summary>Gets or sets the selectedIndex.</summary>
        /// <value>The selectedIndex.</value>
        int SelectedIndex { get; set; }
    }
}
