using System;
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
    /// machine under the same path, and the starter waits until that port answers.
    /// </summary>
    public static class WorkerChannel
    {
        public static readonly bool IsMono = Type.GetType("Mono.Runtime") != null;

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
            TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return "net.tcp://localhost:" + port + new Uri(pipeAddress).AbsolutePath;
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
        /// Waits for the worker's ready event; under Mono until the worker's port answers. False
        /// when the time runs out or the worker has ended first.
        /// </summary>
        public static bool WaitForReady(WaitHandle readyEvent, Process process, string address, TimeSpan timeout)
        {
            if (!IsMono)
            {
                return readyEvent.WaitOne(timeout);
            }
            Uri uri = new Uri(address);
            DateTime end = DateTime.Now + timeout;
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
    }
}
