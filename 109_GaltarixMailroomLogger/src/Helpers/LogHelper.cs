/*
 * Collects machine and process facts for the logger: a multi-line OS description for the log
 * header, and the process id and working set in KB for each line. The three handlers are static
 * fields, so constructing any LogHelper replaces them for every instance.
 */
namespace Galtarix.Mailroom.Logger.Helpers
{
    using System;
    using System.Text;
    using Galtarix.Mailroom.Logger.Interfaces;
    using Galtarix.Transformation.Shared.Registry;

    public class LogHelper : ILogHelper
    {
        private static IEnvironmentHandler _environmentHandler;
        private static IRegistryAccessor _registryAccessor;
        private static IProcessHandler _processHandler;

        public LogHelper(IEnvironmentHandler environmentHandler, IRegistryAccessor regirtyAccessor, IProcessHandler processHandler)
        {
            _environmentHandler = environmentHandler;
            _registryAccessor = regirtyAccessor;
            _processHandler = processHandler;
        }

        public long GetMemoryConsumedByCurrentProcessInKb(int processId)
        {
            //Current Working process memory
            long currentMemory = _processHandler.GetWorkingSet64(processId);
            // Integer division truncates, e.g. a working set of 5,000,000 bytes gives 4882 KB.
            return currentMemory /= 1024;
        }

        public string GetOsInformation()
        {
            StringBuilder sb = new StringBuilder();
            OperatingSystem windowsOs = _environmentHandler.GetOsVersion();
            sb.AppendLine(@";Operating System Details");

            //get OS product name from windows.
            var osName = GetOsProductName();
            // The name line is left out when the registry read failed or found nothing.
            if (!string.IsNullOrEmpty(osName))
            {
                sb.AppendLine(";OS Name: " + osName);
            }

            sb.AppendLine(";OS Version String: " + windowsOs.VersionString);
            sb.AppendLine(string.Format(";System type: {0}-bit Operating System", _environmentHandler.Is64BitOperatingSystem() ? "64" : "32"));
            // Append rather than AppendLine, so the text has no trailing newline; the header
            // builder adds it.
            sb.Append(string.Format(";Computer Name: " + _environmentHandler.GetMachineName()));

            return sb.ToString();
        }

        public string GetOsProductName()
        {
            string osName = string.Empty;
            try
            {
                // Wow6432Node is the 32-bit registry view of the Windows version key; ProductName
                // is read from there.
                string registryKey = @"SOFTWARE\Wow6432Node\Microsoft\Windows NT\CurrentVersion";
                osName = _registryAccessor.GetValue(eRegistryRoot.LocalMachine, registryKey, "ProductName", string.Empty);
            }
            catch
            {
                // Ignore exception in case value is not present
            }
            return osName;
        }

        public int GetCurrentProcessId()
        {
            return _processHandler.GetCurrentProcessId();
        }

    }
}
