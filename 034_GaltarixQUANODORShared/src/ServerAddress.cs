/*
 * Holds a server name, port and instance name, and converts them to and from a colon-separated
 * string in the order name, port, instance.
 */
using System;

namespace Galtarix.QUANODOR.Shared
{
    public class ServerAddress
    {
        public string ServerName { get; set; }
        public int Port { get; set; }
        public string InstanceName { get; set; }

        public ServerAddress(string serverName, int port, string instanceName)
        {
            ServerName = serverName;
            Port = port;
            InstanceName = instanceName;
        }

        /// <summary>
        /// Parses a string such as host:1433:main, taking the name, port and instance from its
        /// three parts.
        /// </summary>
        public ServerAddress(string serverString)
        {
            ParseServerString(serverString);
        }

        private void ParseServerString(string serverString)
        {
            string[] splittedString = serverString.Split(':');
            // Exactly three parts are required, so a name or instance that contains a colon is
            // rejected with an exception.
            if (splittedString.GetLength(0) != 3)
            {
                throw new Exception("The format from the serverString: '" + serverString +
                                    "' cannot be parse into a ServerAddress object.");
            }
            ServerName = splittedString[0];
            Int32 port;
            // A port that does not parse raises no error and leaves Port at 0.
            if (Int32.TryParse(splittedString[1], out port))
            {
                Port = port;
            }
            InstanceName = splittedString[2];
        }

        /// <summary>
        /// Reverses the parsing constructor by joining the three values with colons.
        /// </summary>
        public string CreateServerString()
        {
            return ServerName + ":" + Port + ":" + InstanceName;
        }

        public override string ToString()
        {
            // Returns only the server name, without the port or instance.
            return ServerName;
        }
    }
}
