using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Threading;

namespace Galtarix.Server.Scheduler.Interface
{
    /// <summary>
    /// The channel between the scheduler and a worker process that it starts (ExtractionProcess,
    /// MailroomProcess): the worker is started with a named-pipe address and the name of an event
    /// that it sets once it listens there. Mono has neither: a client cannot open its named-pipe
    /// channel ("Channel type IDuplexSessionChannel is not supported") and a named event does not
    /// reach another process. Under Mono the worker therefore listens on a free TCP port of this
    /// machine under the same path, and the starter waits until that port answers. The port is held
    /// for the worker until then by a socket bound to it (not listening): a port that was only picked
    /// and closed could be given to another socket first, and then another program would answer there
    /// in the worker's stead. The worker binds it beside that socket (Mono sets SO_REUSEADDR on its TCP sockets).
    /// </summary>
    public static class WorkerChannel
    {
        public static readonly bool IsMono = Type.GetType("Mono.Runtime") != null;

        private static readonly Dictionary<string, Socket> HeldPorts = new Dictionary<string, Socket>();

        /// <summary>
        /// The address to start a worker with: the pipe address as given, under Mono
        /// net.tcp://localhost:&lt;free port&gt; with the pipe address's path.
        /// </summary>
        public static string Address(string pipeAddress)
        {
            if (!IsMono)
            {
                return pipeAddress;
            }
            Socket held = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
            held.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
            held.Bind(new IPEndPoint(IPAddress.Any, 0));
            string address = "net.tcp://localhost:" + ((IPEndPoint)held.LocalEndPoint).Port + new Uri(pipeAddress).AbsolutePath;
            lock (HeldPorts)
            {
                HeldPorts[address] = held;
            }
            return address;
        }

        /// <summary>
        /// The binding for a worker address: named pipe, or TCP without security for a TCP address.
        /// </summary>
        public static Binding CreateBinding(Uri address)
        {
            if (address.Scheme == Uri.UriSchemeNetTcp)
            {
                return new NetTcpBinding(SecurityMode.None);
            }
            return new NetNamedPipeBinding();
        }

        /// <summary>
        /// Waits for the worker's ready event; under Mono until the worker's port answers, then lets
        /// the port go. False when the time runs out or the worker has ended first.
        /// </summary>
        public static bool WaitForReady(WaitHandle readyEvent, Process process, string address, TimeSpan timeout)
        {
            if (!IsMono)
            {
                return readyEvent.WaitOne(timeout);
            }
            Uri uri = new Uri(address);
            DateTime end = DateTime.Now + timeout;
            try
            {
                while (DateTime.Now < end && !process.HasExited)
                {
                    try
                    {
                        using (TcpClient client = new TcpClient())
                        {
                            client.Connect(uri.Host, uri.Port);
                            return true;
                        }
                    }
                    catch (SocketException)
                    {
                        Thread.Sleep(100);
                    }
                }
                return false;
            }
            finally
            {
                lock (HeldPorts)
                {
                    Socket held;
                    if (HeldPorts.TryGetValue(address, out held))
                    {
                        HeldPorts.Remove(address);
                        held.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Called after a host opens: under Mono its listeners keep no session list (see MonoSessionList).
        /// </summary>
        public static void KeepNoSessionList(ServiceHost host)
        {
            MonoSessionList.KeepNone(host);
        }
    }
}
