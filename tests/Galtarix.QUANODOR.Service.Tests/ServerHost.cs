/*
 * Starts an in-process server the way the console mode does. The switches /t, a reserved port, a
 * temporary data folder and the current user's primary group go before the caller's switches. The
 * combined list is parsed and passed to QuanodorService.CreateServiceHost. Once the server is up,
 * a config proxy and a query proxy connect to it by machine name and port. WaitForImport polls the
 * config proxy, and Dispose stops and then disposes the service.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Server;
using Galtarix.QUANODOR.Service;

namespace Galtarix.QUANODOR.Service.Tests
{
    /// <summary>
    /// A search server started in the test process as the console mode starts it (with the given switches), on a
    /// free port, with its data in a folder of its own, administered by the test user's group.
    /// </summary>
    public sealed class ServerHost : IDisposable
    {
        private readonly QuanodorService _service = new QuanodorService();

        static ServerHost()
        {
            // Runs once, before the first host is built, so the app domain's principal policy is
            // in place whenever a server starts.
            Shared.WindowsRole.SetAppDomainPrincipalPolicy();
        }

        public ServerHost(params string[] switches)
        {
            DataFolder = Path.Combine(Path.GetTempPath(), "quanodor-test-" + Guid.NewGuid().ToString("N"));
            // The port stays reserved only for this block and is released after CreateServiceHost
            // returns.
            using (var port = new ReservedPort())
            {
                Port = port.Port;
                // The fixed switches come first. A caller that repeats one of these keys makes the
                // parser throw, because repeated keys are refused.
                var settings = ParseParametersToConfigSettings.Parse(Shared.CommandLineParser.Parse(
                    new[] { "/t", "/p=" + Port, "/b=" + DataFolder, "/groupname=" + CurrentGroup() }.Concat(switches).ToArray(), true, "="));
                // A false result becomes an exception, so the test fails at construction and not
                // later at the first call.
                if (!_service.CreateServiceHost(settings))
                    throw new InvalidOperationException("The server did not start.");
            }
            Config = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.Connect(Environment.MachineName, "", Port, true, "", "", "", false);
            Query = Galtarix.QUANODOR.ClientInterface.ConnectionHelper.Connect(Environment.MachineName, "", Port);
        }

        public int Port { get; private set; }

        public string DataFolder { get; private set; }

        public QUANODORConfigProxy Config { get; private set; }

        public QUANODORQueryProxy Query { get; private set; }

        /// <summary>Waits until the database's import has ended and gives its status.</summary>
        public eDatabaseConfigurationStatus WaitForImport(string databaseName)
        {
            // Up to 300 polls spaced 100 ms apart, so about thirty seconds before the
            // TimeoutException.
            for (int i = 0; i < 300; i++)
            {
                eDatabaseConfigurationStatus status = Config.GetDatabaseStatus(databaseName);
                // Importing, Created and Loading count as still running. Any other status, Ready
                // or otherwise, ends the wait and is returned.
                if (status != eDatabaseConfigurationStatus.Importing && status != eDatabaseConfigurationStatus.Created && status != eDatabaseConfigurationStatus.Loading)
                    return status;
                Thread.Sleep(100);
            }
            throw new TimeoutException("The import of " + databaseName + " did not end.");
        }

        private static string CurrentGroup()
        {
            // "id -gn" prints the current user's primary group; that group becomes the server's
            // administrator group.
            var id = Process.Start(new ProcessStartInfo("id", "-gn") { RedirectStandardOutput = true, UseShellExecute = false });
            // The output is read to its end before waiting, so the child cannot block on a full
            // pipe.
            string group = id.StandardOutput.ReadToEnd().Trim();
            id.WaitForExit();
            return group;
        }

        public void Dispose()
        {
            _service.Stop();
            _service.Dispose();
        }
    }
}
