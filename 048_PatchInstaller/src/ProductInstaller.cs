/*
 * Installs the Visual C++ 2008 x86 runtime when it is missing, and provides a helper for opening
 * registry keys in a chosen 32-bit or 64-bit view. The runtime counts as installed when its
 * Uninstall entry has a DisplayName. When that value is absent, the redistributable runs with
 * quiet or interactive arguments, and the process waits for it to exit. The exit code then decides
 * what is logged and whether a message box is shown.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using System.Security.Permissions;
using System.Runtime.InteropServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime;
using System.Reflection;
using Microsoft.Win32;

namespace PatchInstaller
{
    class PrerequisitesInstaller
    {
        private const string VC90VS2008_Installer = "vcredist_x86.exe";
        /// <summary>
        /// In interactive mode the extractor is told to run msiexec on the bundled vc_red.msi with
        /// basic UI.
        /// </summary>
        private const string VC90VS2008_Arguments_UI = "/q:a /c:\"msiexec /i vc_red.msi /qb!\"";
        private const string VC90VS2008_Arguments_Quiet = "/q";
        /// <summary>
        /// Product code of the runtime, used as the subkey name under the Uninstall key.
        /// </summary>
        private const string VC90VS2008_INSTALLERGUID = "{9A25302D-30C0-39D9-BD6F-21E6EC160475}";

        /// <summary>
        /// Returns -1 when the runtime is already present and nothing ran; otherwise returns the
        /// installer's exit code. Nonzero codes that MsiExitCodes does not treat as errors are
        /// returned without being logged.
        /// </summary>
        public static int InstallVC90VS2008(Logger logger, bool quietInstall)
        {
            int exitCode = -1;
            if (IsVC90VS2008RuntimeMissing())
            {
                logger.message("Installing VC90VS2008Runtime");
                exitCode = ExecuteVC90VS2008RuntimeInstaller(quietInstall);
                if (exitCode == 0)
                {
                    logger.message("VC90VS2008Runtime successfully installed");
                }
                else if (MsiExitCodes.HasErrorOccurred(exitCode))
                {
                    string message = string.Format("Installation of VC90VS2008Runtime failed with error: {0}", exitCode);
                    // The message box is skipped in quiet mode, so an unattended install never
                    // waits for a click.
                    if (!quietInstall)
                    {
                        MessageBox.Show(null, message, PatchInstallerHelper.MessageBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                    logger.message(message);
                }
            }
            else
            {
                logger.message("VC90VS2008Runtime already installed");
            }

            return exitCode;
        }

        /// <summary>
        /// The empty default means a missing key and a missing value both read as empty, so both
        /// count as not installed.
        /// </summary>
        private static bool IsVC90VS2008RuntimeMissing()
        {
            string displayName = PatchInstallerHelper.ReadRegistryKey(
                "HKLM",
                @"SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\" + VC90VS2008_INSTALLERGUID,
                "DisplayName",
                "");

            return (string.IsNullOrEmpty(displayName));
        }

        private static string GetSystemRoot()
        {
            return Environment.GetEnvironmentVariable("SystemRoot");
        }

        private static int ExecuteVC90VS2008RuntimeInstaller(bool quietInstall)
        {
            ProcessStartInfo psi = new ProcessStartInfo();
            if (quietInstall)
                psi.Arguments = VC90VS2008_Arguments_Quiet;
            else
                psi.Arguments = VC90VS2008_Arguments_UI;

            psi.FileName = VC90VS2008_Installer;
            using (Process process = Process.Start(psi))
            {
                if (!process.HasExited)
                {
                    // Blocks until the installer finishes, so ExitCode is valid when it is read
                    // below.
                    process.WaitForExit();
                }
                return process.ExitCode;
            }
        }
    }
}

namespace PatchInstaller
{
    using Microsoft.Win32;
    using System;

    internal class registry
    {
        /// <summary>
        /// The values match the Win32 KEY_WOW64 access flags and are translated to a RegistryView
        /// in _openSubKey.
        /// </summary>
        public enum RegWow64Options
        {
            None = 0,
            KEY_WOW64_64KEY = 0x0100,
            KEY_WOW64_32KEY = 0x0200
        }

        enum RegistryRights
        {
            ReadKey = 131097,
            WriteKey = 131078
        }

        public static RegistryKey _openSubKey(RegistryKey parentKey, string subKeyName, RegWow64Options options)
        {
            // Returns null when the parent key is null or its native handle is zero.
            if (parentKey == null || _getRegistryKeyHandle(parentKey) == IntPtr.Zero) return null;

            // With None the default view is used, which follows the bitness of the running
            // process.
            RegistryView view = RegistryView.Default;
            if (options == RegWow64Options.KEY_WOW64_32KEY) view = RegistryView.Registry32;
            else if (options == RegWow64Options.KEY_WOW64_64KEY) view = RegistryView.Registry64;

            var registryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, view);
            return registryKey.OpenSubKey(subKeyName);
        }

        private static IntPtr _getRegistryKeyHandle(RegistryKey registryKey)
        {
            Type regKeyType = typeof(RegistryKey);
            // Reads RegistryKey's private "hkey" field by reflection; Mono has none and keeps a root
            // key's handle as an IntPtr in "handle".
            System.Reflection.FieldInfo fieldInfo = regKeyType.GetField("hkey", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                ?? regKeyType.GetField("handle", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
            object handle = fieldInfo.GetValue(registryKey);
            System.Runtime.InteropServices.SafeHandle regKeyHandler = handle as System.Runtime.InteropServices.SafeHandle;
            // The hkey field holds a SafeHandle, which is unwrapped here; the Mono handle field is
            // a boxed IntPtr and is unboxed directly.
            IntPtr pointer = regKeyHandler != null ? regKeyHandler.DangerousGetHandle() : (IntPtr)handle;
            return pointer;
        }
    }
}
