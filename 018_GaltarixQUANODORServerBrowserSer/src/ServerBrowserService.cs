using System.ServiceProcess;

namespace Galtarix.QUANODOR.ServerBrowserService
{
    /// <summary>
    /// The service: answers the browse broadcasts from its start to its stop.
    /// </summary>
    public class ServerBrowserService : ServiceBase
    {
        public ServerBrowserService()
        {
            ServiceName = "Galtarix Search and Matching Server Browser Service";
        }

        protected override void OnStart(string[] args)
        {
            ServerBrowsing.Start();
        }

        protected override void OnStop()
        {
            ServerBrowsing.Stop();
        }
    }
}
