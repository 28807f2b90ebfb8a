using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.QUANODOR.Server.InterfaceImpl;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// What the thread that waits for the end of a replication needs: the replication threads, the server whose
    /// replication flag it resets, and the log.
    /// </summary>
    internal class ThreadWaitEndOfReplicationParameter
    {
        internal ThreadWaitEndOfReplicationParameter(List<Thread> replicationThreads, SearchAndMatchingServerImpl quanodorImpl, ServerLogging log)
        {
            ReplicationThreads = replicationThreads;
            QuanodorImpl = quanodorImpl;
            Log = log;
        }

        internal List<Thread> ReplicationThreads { get; private set; }

        internal SearchAndMatchingServerImpl QuanodorImpl { get; private set; }

        internal ServerLogging Log { get; private set; }
    }

    /// <summary>
    /// Thread body that waits for the end of the replication threads and then lets the master process user requests
    /// again (resets 'MasterDoesDatabasesReplication').
    /// </summary>
    internal static class ThreadWaitEndOfReplication
    {
        /// <param name="threadParameter">must be of type: ThreadWaitEndOfReplicationParameter</param>
        internal static void Func(object threadParameter)
        {
            ThreadWaitEndOfReplicationParameter settings = threadParameter as ThreadWaitEndOfReplicationParameter;
            if (settings == null)
            {
                throw new ArgumentNullException(@"threadParameter");
            }

            ServerLogging log = settings.Log;

            // each thread has time to die. we copy threads to avoid modifications from the outside world
            List<Thread> threads = new List<Thread>(settings.ReplicationThreads);

            // wait max 10 hours per thread, to prevent deadlocks if a node is faulted
            TimeSpan timeout = new TimeSpan(0, 10, 0, 0);
            foreach (Thread thread in threads)
            {
                // time-out condition. final state is undefined
                if (!thread.Join(timeout))
                {
                    ServerLogging.LogWarn(string.Format(ServerLog_lng.WarnReplicationFailsOnTimeOut, timeout), log);
                }
            }

            //enable processing of user requests again
            settings.QuanodorImpl.MasterDoesDatabasesReplication = false;
        }
    }
}
