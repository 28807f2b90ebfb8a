using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;
using Galtarix.QUANODOR.ConfigInterface;

namespace Galtarix.QUANODOR.AdministrationUI.Components
{
    /// <summary>
    /// Exports databases in a thread of their own: the server's export package (a zip protected
    /// with the given password) is written to the chosen file. ErrorMessage tells how it ended.
    /// </summary>
    public class ExportThread
    {
        public const string m_ManuallyCancelled = "Export cancelled";

        private readonly string _fileName;
        private readonly QUANODORStreamingProxy _streamingClient;
        private readonly List<ExportDatabaseOptions> _exportSettings;
        private readonly string _password;

        /// <summary>
        /// Empty when the export succeeded, m_ManuallyCancelled when it was aborted.
        /// </summary>
        public string ErrorMessage { get; private set; }

        public ExportThread(string fileName, QUANODORStreamingProxy streamingClient, LoginCredentials credentials, List<ExportDatabaseOptions> exportSettings, string password)
        {
            _fileName = fileName;
            _streamingClient = streamingClient;
            _exportSettings = exportSettings;
            _password = password;
            ErrorMessage = string.Empty;
        }

        public void ExportFunction()
        {
            try
            {
                using (Stream export = _streamingClient.ExportDatabases(_exportSettings, _password))
                using (FileStream file = File.Create(_fileName))
                {
                    export.CopyTo(file);
                }
            }
            catch (ThreadAbortException)
            {
                ErrorMessage = m_ManuallyCancelled;
                Thread.ResetAbort();
            }
            catch (Exception ex)
            {
                ErrorMessage = ex.Message;
            }
        }
    }
}
