/*
 * Reads the OS version, 64-bit flag, machine name and newline straight from System.Environment, as
 * the IEnvironmentHandler that LogHelper uses to describe the machine in log headers.
 */
namespace Galtarix.Mailroom.Logger.Helpers
{
    using System;
    using Galtarix.Mailroom.Logger.Interfaces;

    public class EnvironmentHandler : IEnvironmentHandler
    {
        public OperatingSystem GetOsVersion()
        {
            OperatingSystem windowsOs = Environment.OSVersion;
            return windowsOs;
        }

        public bool Is64BitOperatingSystem()
        {
            return Environment.Is64BitOperatingSystem;
        }

        public string GetMachineName()
        {
            return Environment.MachineName;
        }

        public string GetNewLine()
        {
            return Environment.NewLine;
        }
    }
}
