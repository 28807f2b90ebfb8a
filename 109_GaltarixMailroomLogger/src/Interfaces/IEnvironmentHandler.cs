/*
 * OS version, bitness, machine name and newline, as LogHelper reads them.
 */
namespace Galtarix.Mailroom.Logger.Interfaces
{
    using System;

    public interface IEnvironmentHandler
    {
        OperatingSystem GetOsVersion();

        bool Is64BitOperatingSystem();

        string GetMachineName();

        string GetNewLine();
    }
}
