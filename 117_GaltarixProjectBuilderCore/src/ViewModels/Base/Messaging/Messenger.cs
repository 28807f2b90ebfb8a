/*
 * Register appends to a shared list of type-keyed registrations, and Send reads it; both lock that
 * list.
 */
namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging
{
    using System;
    using System.Collections.Generic;
    using System.Linq;

    /// <summary>
    /// Delivers messages by type to the registered actions, in the order they were registered.
    /// </summary>
    public class Messenger : IMessenger
    {
        public static readonly Messenger Default = new Messenger();

        /// <summary>
        /// Each entry holds the message type, the recipient and the action; an action registered
        /// twice runs twice per message.
        /// </summary>
        private readonly List<Tuple<Type, object, Delegate>> _registrations = new List<Tuple<Type, object, Delegate>>();

        public void Register<T>(object recipient, Action<T> action)
        {
            lock (_registrations)
            {
                _registrations.Add(Tuple.Create(typeof(T), recipient, (Delegate)action));
            }
        }

        public void Send<T>(T message)
        {
            List<Action<T>> actions;
            lock (_registrations)
            {
                // Matching uses the exact static T, so a message sent as MessageBase reaches no
                // handler registered for a subclass.
                actions = _registrations.Where(r => r.Item1 == typeof(T)).Select(r => (Action<T>)r.Item3).ToList();
            }

            // Handlers run on a copy outside the lock, so they can register or send without
            // deadlock; a registration added meanwhile misses this message.
            foreach (var action in actions)
            {
                action(message);
            }
        }
    }
}
