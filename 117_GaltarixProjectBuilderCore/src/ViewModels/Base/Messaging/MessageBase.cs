namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging
{
    /// <summary>
    /// Base of the messages sent through IMessenger; the message type selects the receivers.
    /// </summary>
    public abstract class MessageBase
    {
    }
}
