namespace Galtarix.ProjectBuilder.Core.ViewModels.Base
{
    using System.Windows.Threading;
    using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
    using Galtarix.Shared.WPF;

    /// <summary>
    /// Base of the designer's view models: change notification, the dispatcher of the thread
    /// that created the view model, and the messenger through which view models talk.
    /// </summary>
    public abstract class ViewModelBase : Notifier
    {
        protected ViewModelBase()
        {
            Dispatcher = Dispatcher.CurrentDispatcher;
            Messenger = Base.Messaging.Messenger.Default;
        }

        public Dispatcher Dispatcher { get; set; }

        public IMessenger Messenger { get; set; }
    }
}
