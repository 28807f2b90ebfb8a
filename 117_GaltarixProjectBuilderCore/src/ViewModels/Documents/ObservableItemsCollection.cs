/*
 * Forwards the PropertyChanged events of its items as one ItemPropertyChanged event. It subscribes
 * to each item that enters the collection and unsubscribes each one that leaves, so a listener
 * does not have to track the items itself.
 */
namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    using System.Collections.ObjectModel;
    using System.Collections.Specialized;
    using System.ComponentModel;

    /// <summary>
    /// A collection that also reports when a property of one of its items changes.
    /// </summary>
    public class ObservableItemsCollection<T> : ObservableCollection<T>
    {
        public event PropertyChangedEventHandler ItemPropertyChanged;

        protected override void OnCollectionChanged(NotifyCollectionChangedEventArgs e)
        {
            // Old items are unsubscribed before new ones are subscribed, so a Replace or Move of
            // the same item leaves it with exactly one subscription.
            if (e.OldItems != null)
            {
                foreach (var item in e.OldItems)
                {
                    if (item is INotifyPropertyChanged notifier) notifier.PropertyChanged -= OnItemPropertyChanged;
                }
            }

            if (e.NewItems != null)
            {
                foreach (var item in e.NewItems)
                {
                    if (item is INotifyPropertyChanged notifier) notifier.PropertyChanged += OnItemPropertyChanged;
                }
            }

            base.OnCollectionChanged(e);
        }

        /// <summary>
        /// Clear raises a Reset whose arguments carry no OldItems, so the handlers must be removed
        /// here while the items are still held.
        /// </summary>
        protected override void ClearItems()
        {
            foreach (var item in this)
            {
                if (item is INotifyPropertyChanged notifier) notifier.PropertyChanged -= OnItemPropertyChanged;
            }

            base.ClearItems();
        }

        private void OnItemPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            ItemPropertyChanged?.Invoke(sender, e);
        }
    }
}
