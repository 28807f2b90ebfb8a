/*
 * Runs a Windows Installer patch. The entry point reads command-line options through a helper and
 * decides whether to show dialogs. It asks for confirmation, may install a runtime prerequisite,
 * then starts msiexec with the .msp that sits next to the executable and reports the outcome. The
 * static exit-code checks at the top classify the prerequisite result, and outcomes are appended
 * to an optional log file. Main initialises the helper first and stops if that fails, before it
 * uses the helper's text lookups or product flags.
 */
using System;
using System.Linq;
using System.Text;

using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

using Microsoft.Win32;

/// <summary>
/// A list of MSI (Error) Codes can be found on these MSDN pages:
/// http://msdn2.microsoft.com/en-us/library/aa376931.aspx
/// http://msdn2.microsoft.com/en-us/library/aa372835.aspx
/// </summary>
public class MsiExitCodes
{
    public const int ERROR_SUCCESS = 0;
    public const int ERROR_INVALID_DATATYPE = 1804;
    public const int ERROR_INVALID_DATA = 13;
    public const int ERROR_INVALID_PARAMETER = 87;
    public const int ERROR_INSTALL_SERVICE_FAILURE = 1601;
    public const int ERROR_INSTALL_SUSPEND = 1604;
    public const int ERROR_UNKNOWN_PRODUCT = 1605;
    public const int ERROR_UNKNOWN_FEATURE = 1606;
    public const int ERROR_UNKNOWN_COMPONENT = 1607;
    public const int ERROR_INSTALL_PACKAGE_VERSION = 1613;
    public const int ERROR_INSTALL_ALREADY_RUNNING = 1618;
    public const int ERROR_INSTALL_LOG_FAILURE = 1622;
    public const int ERROR_INSTALL_LANGUAGE_UNSUPPORTED = 1623;
    public const int ERROR_INSTALL_PACKAGE_REJECTED = 1625;
    public const int ERROR_FUNCTION_NOT_CALLED = 1626;
    public const int ERROR_FUNCTION_FAILED = 1627;
    public const int ERROR_PRODUCT_VERSION = 1638;
    public const int ERROR_INVALID_COMMAND_LINE= 1639;
    public const int ERROR_SUCCESS_REBOOT_INITIATED = 1641;
    public const int ERROR_PATCH_TARGET_NOT_FOUND = 1642;
    public const int ERROR_PATCH_PACKAGE_REJECTED = 1643;
    public const int ERROR_INSTALL_TRANSFORM_REJECTED = 1644;
    public const int ERROR_SUCCESS_REBOOT_REQUIRED = 3010;

    /// <summary>
    /// The COR_ values mix two decimal installer codes (1602, 1603) with hexadecimal codes from
    /// 0x1000 upward; of these, only COR_USER_CANCELLED and COR_REBOOT_REQUIRED are examined by the
    /// methods below.
    /// </summary>
    public const int COR_USER_CANCELLED = 1602;
    public const int COR_UNKNOWN_ERROR_DURING_INSTALLATION = 1603;
    public const int COR_REBOOT_REQUIRED = 0x00002000;
    public const int COR_USAGE_ERROR = 0x00001000;
    public const int COR_INSUFFICIENT_PRIVILEGES = 0x00001001;
    public const int COR_DARWIN_INSTALL_FAILURE = 0x00001002;
    public const int COR_DARWIN_NOT_INSTALLED = 0x00001003;
    public const int COR_SINGLE_INSTANCE_FAIL = 0x00001004;
    public const int COR_NOT_SINGLE_INSTANCE = 0x00001005;
    public const int COR_CARRIER_NOT_EXIST = 0x00001006;
    public const int COR_CARRIER_EXIST = 0x00001007;
    public const int COR_FRAMEWORK_EXIST = 0x00001008;
    public const int COR_FRAMEWORK_NOT_EXIST = 0x00001009;
    public const int COR_CANNOT_GET_WINDOWS_DIR = 0x0000100A;
    public const int COR_MSI_OPEN_ERROR = 0x0000100B;
    public const int COR_MSI_READ_ERROR = 0x0000100C;
    public const int COR_REGISTRY_ERROR = 0x0000100D;
    public const int COR_CANNOT_LOAD_OLEACC = 0x0000100E;
    public const int COR_CANNOT_GET_TEMP_DIR = 0x0000100F;
    public const int COR_CARRIERNAME_TOOLONG = 0x00001010;
    public const int COR_OLD_FRAMEWORK_EXIST = 0x00001011;
    public const int COR_CANNOT_GET_SYSTEM_DIR = 0x00001012;
    public const int COR_EXIT_FAILURE = 0x00001FFF;

    /// <summary>
    /// Only 3010 counts here, so 1641 and COR_REBOOT_REQUIRED (0x2000) both return false.
    /// </summary>
    public static bool IsRebootRequired(int exitCode)
    {
        return exitCode == MsiExitCodes.ERROR_SUCCESS_REBOOT_REQUIRED;
    }

    /// <summary>
    /// Any code outside the four listed cases is an error, so 1641 and every other COR_ code return
    /// true. A cancel (1602) returns false, so callers pair this with HasUserCancelled to tell a
    /// cancel from a success.
    /// </summary>
    public static bool HasErrorOccurred(int exitCode)
    {
        switch (exitCode)
        {
            case MsiExitCodes.ERROR_SUCCESS:
            case MsiExitCodes.COR_USER_CANCELLED:
            case MsiExitCodes.ERROR_SUCCESS_REBOOT_REQUIRED:
            case MsiExitCodes.COR_REBOOT_REQUIRED:
                return false;
            default:
                return true;
        }
    }

    public static bool HasUserCancelled(int exitCode)
    {
        return exitCode == MsiExitCodes.COR_USER_CANCELLED;
    }
}

namespace PatchInstaller
{
    /// <summary>
    /// Parses a six-part dotted version string such as "4.5.1.2.3.100" into named string parts;
    /// MajorMinor then gives "4.5" and ToString rebuilds all six parts.
    /// </summary>
    class GaltarixVersion
    {
        private const string VERSIONFORMAT = "{0}.{1}.{2}.{3}.{4}.{5}";

        #region Constructor

        /// <summary>
        /// The input needs at least six dot-separated parts: fewer throw IndexOutOfRangeException,
        /// and parts past the sixth are dropped. Parts stay strings, so "01" is kept as written.
        /// </summary>
        public GaltarixVersion(string galtarixVersion)
        {
            string[] version = galtarixVersion.Split('.');

            Major = version[0];
            Minor = version[1];
            ServicePack = version[2];
            FixPack = version[3];
            Fix = version[4];
            Build = version[5];
        }

        #endregion

        #region Properties

        internal string Major { get; set; }
        internal string Minor { get; set; }
        internal string ServicePack { get; set; }
        internal string FixPack { get; set; }
        internal string Fix { get; set; }
        internal string Build { get; set; }

        internal string MajorMinor
        {
            get
            {
                return Major + "." + Minor;
            }
        }

        #endregion

        #region Public Methods

        public override string ToString()
        {
            return String.Format(VERSIONFORMAT, 
                Major, Minor, ServicePack, FixPack, Fix, Build);
        }

        #endregion
    }

    /// <summary>
    /// This class is used to log any messages of this module 
    /// </summary>
    class Logger
    {
        /// <summary>
        /// A null or empty path disables logging; the file is opened and closed again for each
        /// message, so no handle is held between calls.
        /// </summary>
        private string path;

        /// <summary>
        /// Constructor passing the filepath of the logfile
        /// </summary>
        /// <param name="filepath">The filepath of the logfile.</param>
        public Logger(string filepath)
        {
            path = filepath;
        }

        /// <summary>
        /// Writes a message to the logfile.
        /// If this logger object was created with an empty or null filepath parameter
        /// then no logging will be performed
        /// </summary>
        /// <param name="msg">The message to write.</param>
        public void message(string msg)
        {
            // we skip the logging if this logger wasn't created with a valid filepath
            if (path == null) return;
            if (path == String.Empty) return;

            // If the log directory doesn't exist then we skip the logging
            if (!Directory.Exists(Path.GetDirectoryName(path))) return;

            // Reaching here means the directory exists. A bare name like "setup.log" never gets
            // this far, because GetDirectoryName returns an empty string and Directory.Exists of
            // that is false. AppendText creates the file if it is missing.
            StreamWriter sw = File.AppendText(path);
            try
            {
                // Lines read as "<local time in general format>: <msg>." and the period is added
                // even if msg already ends with one.
                string text = String.Format("{0:G}: {1}.", DateTime.Now, msg);
                sw.WriteLine(text);
            }
            finally
            {
                // Closing in finally releases the file even if the write throws, so the next
                // message can reopen it.
                sw.Close();
            }
        }
    }

    class main
    {
        static void Main(string[] args)
        {
            // Any exception escaping the steps below reaches the outer catch, which shows a dialog
            // whether or not quiet mode was requested.
            try
            {
                // the assemblies directory is the base directory for all 
                // files and directories we need 
                string assembliesDirectory = 
                    Path.GetDirectoryName(Assembly.GetAssembly(typeof(main)).Location);

                PatchInstallerHelper patchInstallerHelper = new PatchInstallerHelper(args);
                // If the log option yields null or an empty string, this logger writes nothing.
                Logger log = new Logger(patchInstallerHelper.GetCmdLineArgs("log"));

                // Any of quiet, q or Q set to "1" makes the run silent; a missing option or
                // another value such as "true" keeps the dialogs on.
                bool isInteractive = 
                    patchInstallerHelper.GetCmdLineArgs("quiet") != "1" &&
                    patchInstallerHelper.GetCmdLineArgs("q") != "1" &&
                    patchInstallerHelper.GetCmdLineArgs("Q") != "1";

                // we initialize the patchInstaller to get it ready
                if (!patchInstallerHelper.InitPatchInstaller())
                {
                    // On init failure the helper's ErrorMessage is shown (interactive only) and
                    // logged, and Main returns before msiexec is started.
                    if (isInteractive)
                    {
                        MessageBox.Show(null, patchInstallerHelper.ErrorMessage, patchInstallerHelper.ErrorMessageBoxTitle,
                            MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                    log.message(patchInstallerHelper.ErrorMessage);
                    return;
                }

                if (isInteractive)
                {
                    // Only interactive runs are asked to confirm; silent runs go on as if Yes had
                    // been chosen.
                    if (DialogResult.Yes == MessageBox.Show(null, patchInstallerHelper.GetTextVariable("ReallyInstall"), patchInstallerHelper.GetTextVariable("MessageBoxCaption"),
                        MessageBoxButtons.YesNo))
                    {
                        log.message(patchInstallerHelper.GetTextVariable("SetupStarted"));
                    }
                    else
                    {
                        log.message(patchInstallerHelper.GetTextVariable("SetupCanceled"));
                        return;
                    }
                }

                // **************************************************************************
                // * Prerequisites
                // **************************************************************************
                if (patchInstallerHelper.IsKTM || patchInstallerHelper.IsDOXiS || patchInstallerHelper.IsKTT)
                {
                    // The prerequisite is only attempted for service-pack patches of the three
                    // flagged products, and it runs silently when isInteractive is false.
                    if (patchInstallerHelper.IsServicePack)
                    {
                        int returnCode = PrerequisitesInstaller.InstallVC90VS2008(log, !isInteractive);

                        // A negative return skips these checks and carries on with the patch.
                        // Example: 3010 logs RebootRequired=True and continues, 1602 logs
                        // UserCanceled=True and returns, and 1603 logs ErrorOccurred=True and
                        // returns.
                        if (returnCode >= 0)
                        {
                            bool prereqHasErrorOccurred = MsiExitCodes.HasErrorOccurred(returnCode);
                            bool prereqHasUserCancelled = MsiExitCodes.HasUserCancelled(returnCode);
                            bool prereqIsRebootRequired = MsiExitCodes.IsRebootRequired(returnCode);

                            log.message(String.Format("Installed prerequisites (RebootRequired={0})", prereqIsRebootRequired));
                            log.message(String.Format("Installed prerequisites (ErrorOccurred={0})", prereqHasErrorOccurred));
                            log.message(String.Format("Installed prerequisites (UserCanceled={0})", prereqHasUserCancelled));

                            if (prereqHasErrorOccurred || prereqHasUserCancelled) return;
                        }
                    }
                }

                // **************************************************************************
                // * Main installation 
                // **************************************************************************

                // create the processStartInfo
                ProcessStartInfo processStartInfo = new ProcessStartInfo();
               
                // set the applications full name (path and filename)
                string reinstallMode = patchInstallerHelper.GetCmdLineArgs("reinstallmode");
                // Null becomes empty so the letter check below cannot throw.
                if (reinstallMode == null) reinstallMode = String.Empty;
                // All returns true on an empty string, so only a value that holds a non-letter is
                // cleared. "vomus" passes, while "omus /qn" is emptied and falls back to "omus".
                // The value therefore cannot carry spaces, quotes or further switches into the
                // msiexec command line.
                if (!reinstallMode.All(Char.IsLetter)) reinstallMode = String.Empty;

                // msiexec is started by its full path in the system folder instead of being looked
                // up through PATH.
                string msiexec = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "msiexec.exe");
                string parameter;

                // Activate silent installation for QUANODOR
                if (patchInstallerHelper.IsQUANODOR)
                {
                    // With no reinstallmode option and a patch fix.msp beside the executable in
                    // C:\App, this yields /norestart /qb REINSTALL=ALL REINSTALLMODE=omus /P
                    // "C:\App\fix.msp". The quotes keep a path with spaces as one argument.
                    parameter =
                        new StringBuilder()
                        .Append("/norestart /qb ")
                        .Append("REINSTALL=ALL ")
                        .Append("REINSTALLMODE=")
                        .Append(reinstallMode.Equals(String.Empty) ? "omus" : reinstallMode)
                        .Append(" /P ")
                        .Append('"')
                        .Append(Path.Combine(assembliesDirectory, patchInstallerHelper.CMD_MSPFilename))
                        .Append('"').ToString();
                }
                else
                {
                    // This differs from the branch above only in /passive instead of /qb;
                    // /norestart stops msiexec from restarting the machine itself.
                    parameter =
                        new StringBuilder()
                        .Append("/norestart /passive ")
                        .Append("REINSTALL=ALL ")
                        .Append("REINSTALLMODE=")
                        .Append(reinstallMode.Equals(String.Empty) ? "omus" : reinstallMode)
                        .Append(" /P ")
                        .Append('"')
                        .Append(Path.Combine(assembliesDirectory, patchInstallerHelper.CMD_MSPFilename))
                        .Append('"').ToString();
                }

                log.message(msiexec);
                log.message(parameter);

                processStartInfo.Arguments = parameter;
                processStartInfo.FileName = msiexec;

                // These defaults remain if starting or waiting on msiexec throws, so that case
                // ends with no reboot notice and the SetupFinished text.
                bool isRebootRequired = false;
                bool hasErrorOccurred = false;
                bool hasUserCancelled = false;
                string patchInstallerErrorMessage = string.Empty;

                try
                {
                    // run the process
                    using Process p = Process.Start(processStartInfo);

                    // Now we have to get the results
                    if (!p.HasExited)
                    {
                        // Waiting for input idle and then for exit blocks until the installer
                        // finishes, so the ExitCode read below is final.
                        p.WaitForInputIdle();
                        p.WaitForExit();

                        // At this point we will have returned from MSIExec, 
                        // capture the exit code and analyze the message
                    }

                    int msiExitCode = p.ExitCode;

                    // The three flags are filled in by reference from the exit code and drive the
                    // reboot decision further down.
                    PatchInstallerHelper.GetTerminationInfo(msiExitCode, 
                        ref isRebootRequired, ref hasErrorOccurred, ref hasUserCancelled);

                    log.message(String.Format("Called main MSI (RebootRequired={0})", isRebootRequired));
                    log.message(String.Format("Called main MSI (ErrorOccurred={0})", hasErrorOccurred));
                    log.message(String.Format("Called main MSI (UserCanceled={0})", hasUserCancelled));

                    // If this returns an empty string, the SetupFinished text is used instead
                    // further down.
                    patchInstallerErrorMessage = patchInstallerHelper.GetErrorMessage(msiExitCode);
                }
                catch (Exception ex)
                {
                    log.message("The msiexec command throw an unexpected exception");

                    // Only interactive runs log the exception details and show them; a silent run
                    // logs just the fixed line above.
                    if (isInteractive)
                    {
                        log.message(ex.Message + "\n" + ex.StackTrace);

                        MessageBox.Show(null, ex.Message + "\n\n" + ex.StackTrace, patchInstallerHelper.GetTextVariable("MessageBoxCaption"),
                            MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
                // * Main installation end

                bool doReboot = false;

                // Taken together, the branches set doReboot whenever a reboot is required, except
                // when both an error and a cancellation are reported. doReboot only adds a notice
                // to the final message; nothing here restarts the machine.
                if (isRebootRequired)
                {
                    // if the reboot is required, without a fatal error, we will do the reboot
                    // (even if the user canceled the installation)
                    if (!hasErrorOccurred && !hasUserCancelled)
                    {
                        log.message("Rebooting");
                        doReboot = true;
                    }
                    else if (isRebootRequired && !hasErrorOccurred && hasUserCancelled)
                    {
                        log.message("Rebooting");
                        doReboot = true;
                    }
                    else if (isRebootRequired)
                    {
                        if (hasErrorOccurred && !hasUserCancelled)
                        {
                            log.message("Rebooting");
                            doReboot = true;
                        }
                    }
                }

                if (patchInstallerErrorMessage.Length == 0)
                {
                    patchInstallerErrorMessage = patchInstallerHelper.GetTextVariable("SetupFinished");
                }

                if (doReboot)
                {
                    patchInstallerErrorMessage += "\nYour workstation must be rebooted for the changes to take effect.";
                }

                // The closing message is shown only in interactive runs but is always logged
                // below.
                if (isInteractive)
                {
                    MessageBox.Show(null, patchInstallerErrorMessage, patchInstallerHelper.GetTextVariable("MessageBoxCaption"),
                        MessageBoxButtons.OK, MessageBoxIcon.Information);
                }

                log.message(patchInstallerErrorMessage);
            }
            catch(Exception ex)
            {
                // This dialog appears even in silent runs, and nothing is written to the log here.
                MessageBox.Show(null, ex.Message + "\n\n" + ex.StackTrace, "Galtarix Transformation Modules", 
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
    }
}
