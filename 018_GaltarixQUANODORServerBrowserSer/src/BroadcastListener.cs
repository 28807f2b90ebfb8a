/*
 * Answers network browse requests over UDP. The constructor turns the server list into one reply
 * payload, once. Start binds the port and runs Listen on a background thread, and Listen replies
 * to each datagram whose text equals Request. Stop ends the loop by closing the socket, which
 * makes the blocked Receive throw, then waits for the thread. Start must run before Stop, because
 * Stop uses the client and thread that Start creates.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Galtarix.QUANODOR.ServerBrowser
{
    /// <summary>
    /// Answers the broadcasts of clients that browse the network for servers: a request datagram on
    /// UDP port 22000 is answered, to its sender, with one line per server instance of this machine,
    /// "machine;instance;port".
    /// </summary>
    public class BroadcastListener
    {
        public const int Port = 22000;
        public const string Request = "Galtarix.QUANODOR.ServerBrowser";

        private readonly byte[] _answer;
        private readonly bool _debug;
        private UdpClient _udpClient;
        private Thread _listenThread;

        public BroadcastListener(string machineName, List<KeyValuePair<string, int>> serverPorts, bool debug)
        {
            var answer = new StringBuilder();
            foreach (KeyValuePair<string, int> server in serverPorts)
            {
                answer.AppendFormat("{0};{1};{2}\n", machineName, server.Key, server.Value);
            }
            // For machine "M" with ("A", 5000) and ("B", 5001) the payload is
            // "M;A;5000\nM;B;5001\n"; an empty list yields a zero-length reply that is still sent.
            _answer = Encoding.UTF8.GetBytes(answer.ToString());
            _debug = debug;
        }

        public void Start()
        {
            _udpClient = new UdpClient(new IPEndPoint(IPAddress.Any, Port));
            _listenThread = new Thread(Listen) { IsBackground = true, Name = "Server browser" };
            _listenThread.Start();
        }

        public void Stop()
        {
            _udpClient.Close();
            _listenThread.Join();
        }

        private void Listen()
        {
            while (true)
            {
                IPEndPoint client = null;
                byte[] request;
                try
                {
                    request = _udpClient.Receive(ref client);
                }
                catch (Exception)
                {
                    // closed by Stop
                    return;
                }
                // The whole datagram must equal Request exactly; a trailing newline or any extra
                // byte means no reply.
                if (Encoding.UTF8.GetString(request) != Request)
                {
                    continue;
                }
                if (_debug)
                {
                    Console.WriteLine("Browse request from " + client);
                }
                _udpClient.Send(_answer, _answer.Length, client);
            }
        }
    }
}
