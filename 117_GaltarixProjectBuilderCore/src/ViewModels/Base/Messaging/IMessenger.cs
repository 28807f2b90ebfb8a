namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging
{
    using System;

    public interface IMessenger
    {
        /// <summary>Calls action with every message of type T sent from now on.</summary>
        void Register<T>(object recipient, Action<T> action);

        /// <summary>Hands the message to every recipient registered for its type.</summary>
        void Send<T>(T message);
    }
}
