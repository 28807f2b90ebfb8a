using System;
using System.Collections.Generic;
using System.Reflection;
using System.ServiceModel;
using System.ServiceModel.Channels;

namespace Galtarix.Server.Scheduler.Interface
{
    /// <summary>
    /// Mono's net.tcp listener keeps a list of the sessions it accepted and compares each new connection with them by
    /// their remote end points; one of them being closed at that moment (as the port's probe in WaitForReady, or a proxy
    /// closed while the next one connects) throws there, and the new connection is lost unanswered (its client waits for
    /// ever for the answer to its preamble). Nothing else reads that list: under Mono it stays empty. Compiled into this
    /// library and into 052 (linked), for the scheduler's and the search server's hosts.
    /// </summary>
    internal static class MonoSessionList
    {
        /// <summary>
        /// Called after a host opens: its listeners keep no session list under Mono (each is found under the layers
        /// that wrap it).
        /// </summary>
        public static void KeepNone(ServiceHost host)
        {
            if (Type.GetType("Mono.Runtime") == null)
            {
                return;
            }
            const BindingFlags Private = BindingFlags.Instance | BindingFlags.NonPublic;
            foreach (var dispatcher in host.ChannelDispatchers)
            {
                for (object listener = dispatcher.Listener; listener != null; listener = listener.GetType().GetField("inner_listener", Private)?.GetValue(listener))
                {
                    FieldInfo sessions = listener.GetType().GetField("accepted_channels", Private);
                    if (sessions != null && sessions.FieldType.IsAssignableFrom(typeof(NoSessions)))
                    {
                        sessions.SetValue(listener, new NoSessions());
                    }
                }
            }
        }

        /// <summary>
        /// A session list that keeps none.
        /// </summary>
        private sealed class NoSessions : SynchronizedCollection<IDuplexSessionChannel>
        {
            protected override void InsertItem(int index, IDuplexSessionChannel item)
            {
            }
        }
    }
}
