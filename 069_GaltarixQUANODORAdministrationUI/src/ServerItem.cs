/*
 * Holds one recent-server entry and converts it to and from the colon-joined registry text. Encode
 * always writes three fields, while the parsing constructor accepts two or three, so "db01:1433"
 * gives an empty instance name.
 */
namespace Galtarix.QUANODOR.AdministrationUI
{
    /// <summary>
    /// A server in the list of recent servers, kept in the registry as "name:port:instance".
    /// </summary>
    public class ServerItem
    {
        public string ServerName { get; set; }
        public int ServerPort { get; set; }
        public string InstanceName { get; set; }

        public ServerItem(string encoded)
        {
            string[] parts = encoded.Split(':');
            ServerName = parts[0];
            // With no second field this throws IndexOutOfRangeException, and a non-numeric port
            // throws FormatException.
            ServerPort = int.Parse(parts[1]);
            InstanceName = parts.Length > 2 ? parts[2] : string.Empty;
        }

        public ServerItem(string serverName, int serverPort, string instanceName)
        {
            ServerName = serverName;
            ServerPort = serverPort;
            InstanceName = instanceName;
        }

        public string Encode()
        {
            return ServerName + ":" + ServerPort + ":" + InstanceName;
        }

        public override string ToString()
        {
            // Lists show only the name, so two entries that differ in port or instance look the
            // same.
            return ServerName;
        }
    }
}
