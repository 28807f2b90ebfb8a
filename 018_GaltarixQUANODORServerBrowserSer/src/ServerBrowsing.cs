/*
 * Reads server names and ports from the registry through QuanodorRegistryKeyReader and logs them
 * in debug mode. It then starts a BroadcastListener built with the local machine name, that list
 * and the debug flag. The listener is held in a static field shared by Start and Stop, so Stop
 * relies on an earlier Start.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.QUANODOR.ServerBrowser;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.ServerBrowserService
{
    static class ServerBrowsing
    {
        static BroadcastListener m_BroadcastListener;

        static bool m_bDebug;
        public static bool Debug
        {
            get { return m_bDebug; }
            set { m_bDebug = value; }
        }

        /// <summary>
        /// Writes to the console only while Debug is true. Otherwise the message is dropped.
        /// </summary>
        public static void Log(string sMessage)
        {
            if (m_bDebug == true)
            {
                Console.WriteLine(sMessage);
            }
        }

        /// <summary>
        /// Starts service.
        /// </summary>
        public static void Start()
        {
            string sMachineName = System.Environment.MachineName;

            List<System.Collections.Generic.KeyValuePair<string, int>> serverPorts
                  = QuanodorRegistryKeyReader.RegistryKeyPorts();

            foreach (KeyValuePair<string, int> kvp in serverPorts)
            {
                Log("Server from registry: " + kvp.Key + " " + kvp.Value.ToString());
            }
            // Each call builds a new listener and overwrites the field, replacing any earlier one.
            m_BroadcastListener = new BroadcastListener(sMachineName, serverPorts, Debug);
            m_BroadcastListener.Start();
        }

        /// <summary>
        /// Stops service.
        /// </summary>
        public static void Stop()
        {
            // The field is null until Start has assigned it.
            m_BroadcastListener.Stop();
        }
    }
}
