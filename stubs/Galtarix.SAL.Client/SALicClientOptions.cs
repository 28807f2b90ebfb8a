// Stand-in for Galtarix.SAL.Client.SALicClientOptions: the options a licence client starts with.

namespace Galtarix.SAL.Client
{
    public class SALicClientOptions
    {
        /// <summary>
        /// The name the client reports itself under.
        /// </summary>
        public string DebugName { get; set; }
    }
}
