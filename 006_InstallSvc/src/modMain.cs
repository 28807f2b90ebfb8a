/*
 * Registers or unregisters a server executable through InstallUtil, depending on two registry
 * checks, a flag file and a /u argument. Main fills the static paths, takes the three checks once,
 * and passes them to DoInstallAction or DoUninstallAction. Those methods pick a case from a truth
 * table and call InstallService, UninstallService and UpdateFlag, which read the static paths, so
 * Main must set them first. Exceptions are caught and dropped, so the process ends without
 * reporting errors.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.IO;
using Microsoft.Win32;
using InstallSvc.My;

namespace InstallSvc
{
    [StandardModule]
    internal sealed class modMain
    {
        private const AppWinStyle CMD_AppWinStyle = AppWinStyle.Hide;
        private const string CMD_Command = "c";
        /// <summary>
        /// Folder that holds both the flag file and the server files; set in Main.
        /// </summary>
        private static string sSALPath;
        private static string sInstallUtilPath;
        /// <summary>
        /// Scratch command string, overwritten by each shell call.
        /// </summary>
        private static string sCmd;
        /// <summary>
        /// Set again by InstallService and UninstallService before use.
        /// </summary>
        private static string sSALserverExePath;

        [STAThread]
        public static void Main()
        {
            string[] commandLineArgs;
            int index;
            sSALPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles), @"Galtarix\Licensing\Server");
            // If this fixed InstallUtil path is missing, the install and uninstall steps that need
            // it are skipped without error.
            sInstallUtilPath = Path.Combine(Environment.GetEnvironmentVariable("windir"), @"Microsoft.NET\Framework\v4.0.30319\installUtil.exe");
            bool bKCDetected = CheckKC();
            bool bSALDetected = CheckSAL();
            bool bFlagUpdated = CheckFlag(sSALPath);
            bool bUninstall = false;
            commandLineArgs = Environment.GetCommandLineArgs();
            // UBound gives the last index: for the arguments {program path, "/U"} it is 1, and
            // "/U" lowers to "/u", so uninstall is chosen.
            int lastIndex = unchecked(Information.UBound(commandLineArgs, 1));
            // Index 0, the program path, is compared too; any argument equal to /u in any case
            // sets the switch.
            for (index = 0; index <= lastIndex; index = checked(index + 1))
            {
                if (Operators.CompareString(commandLineArgs[index].ToLower(), "/u", false) == 0)
                {
                    bUninstall = true;
                }
            }

            try
            {
                if (bUninstall)
                {
                    DoUninstallAction(bKCDetected, bSALDetected, bFlagUpdated);
                    return;
                }
                DoInstallAction(bKCDetected, bSALDetected, bFlagUpdated);
            }
            catch (Exception ex)
            {
                // Setting and then clearing the VB error state discards the exception.
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
        }

        private static bool CheckKC()
        {
            bool result;
            try
            {
                RegistryKey registryKey = MyProject.Computer.Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Galtarix Image Products\Ascent Capture\3.0");
                // True only when the key exists and ExePath is non-empty; a missing value falls
                // back to the empty default and gives false.
                result = (registryKey != null && Operators.CompareString(Conversions.ToString(registryKey.GetValue("ExePath", string.Empty)), string.Empty, false) != 0);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = false;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        private static bool CheckSAL()
        {
            bool result;
            try
            {
                RegistryKey registryKey = MyProject.Computer.Registry.LocalMachine.OpenSubKey(@"SYSTEM\CurrentControlSet\Services\KSALicenseService");
                // Same test as CheckKC against the DisplayName value of a service key.
                result = (registryKey != null && Operators.CompareString(Conversions.ToString(registryKey.GetValue("DisplayName", string.Empty)), string.Empty, false) != 0);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = false;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        private static bool CheckFlag(string KTTFlagFolder)
        {
            bool result;
            StreamReader streamReader;
            try
            {
                string flagFile = Path.Combine(KTTFlagFolder, "KTT.Flag");
                if (!File.Exists(flagFile))
                {
                    result = false;
                }
                else
                {
                    streamReader = MyProject.Computer.FileSystem.OpenTextFileReader(flagFile);
                    string flagContent = streamReader.ReadToEnd();
                    streamReader.Close();
                    // Any content starting with "1" counts as set, so "10" is also true; an empty
                    // or newline-only file is false.
                    result = flagContent.StartsWith("1");
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = false;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        private static void UpdateFlag(string KTTFlagFolder, bool bClean = false)
        {
            try
            {
                string path = Path.Combine(KTTFlagFolder, "KTT.Flag");
                // The flag file is only overwritten, never created, so on a machine without it
                // neither setting nor clearing has any effect.
                if (File.Exists(path))
                {
                    StreamWriter streamWriter = MyProject.Computer.FileSystem.OpenTextFileWriter(path, false);
                    if (!bClean)
                    {
                        streamWriter.WriteLine("1");
                    }
                    else
                    {
                        // Clearing writes only a line break, which CheckFlag later reads as not
                        // set.
                        streamWriter.WriteLine(string.Empty);
                    }
                    streamWriter.Close();
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
        }

        private static void DoUninstallAction(bool KCDetected, bool SALDetected, bool FlagUpdated)
        {
            // Without the flag there is nothing to undo, whatever the registry shows.
            if (!FlagUpdated)
            {
                return;
            }
            // With the flag set, the KC result does not matter here: if SAL is absent, only the
            // flag is cleared.
            if ((!KCDetected && !SALDetected && FlagUpdated) || (KCDetected && !SALDetected && FlagUpdated))
            {
                UpdateFlag(sSALPath, true);
                return;
            }
            // SAL present with the flag set: unregister the server, then clear the flag.
            if ((!KCDetected && SALDetected && FlagUpdated) || (KCDetected && SALDetected && FlagUpdated))
            {
                UninstallService();
                UpdateFlag(sSALPath, true);
            }
        }

        private static void DoInstallAction(bool KCDetected, bool SALDetected, bool FlagUpdated)
        {
            // All eight combinations are covered: these four leave the machine unchanged, and the
            // four below each handle one case.
            if ((KCDetected && SALDetected && !FlagUpdated) || (KCDetected && !SALDetected && !FlagUpdated) || (!KCDetected && SALDetected && FlagUpdated) || (!KCDetected && SALDetected && !FlagUpdated))
            {
                return;
            }
            // Nothing detected and no flag: install and mark the flag (when the file exists).
            if (!KCDetected && !SALDetected && !FlagUpdated)
            {
                InstallService();
                UpdateFlag(sSALPath, false);
                return;
            }
            // Flag already set but no SAL found: install again and leave the flag alone.
            if (!KCDetected && !SALDetected && FlagUpdated)
            {
                InstallService();
                return;
            }
            if (KCDetected && !SALDetected && FlagUpdated)
            {
                UpdateFlag(sSALPath, true);
                return;
            }
            // KC present alongside an installed SAL with the flag set: remove the service and
            // clear the flag.
            if (KCDetected && SALDetected && FlagUpdated)
            {
                UninstallService();
                UpdateFlag(sSALPath, true);
            }
        }

        private static void InstallService()
        {
            // Each step is skipped on its own if its file or folder is absent, so a partial
            // install can happen without an error.
            if (Directory.Exists(sSALPath))
            {
                sSALserverExePath = Path.Combine(sSALPath, "KSALicenseService.exe");
                string sLicImpDllPath = Path.Combine(sSALPath, "SALicImp.dll");
                if (File.Exists(sSALserverExePath))
                {
                    if (File.Exists(sLicImpDllPath))
                    {
                        sCmd = "regsvr32.exe /s \"" + sLicImpDllPath + "\"";
                        // Shell with Wait true and timeout -1 blocks until the hidden cmd process
                        // ends; regsvr32 /s suppresses its dialogs.
                        Interaction.Shell("cmd.exe /c \"" + sCmd + "\"", AppWinStyle.Hide, true, -1);
                    }
                    if (File.Exists(sInstallUtilPath))
                    {
                        // The server is registered after the DLL, and only if both the executable
                        // and InstallUtil exist.
                        sCmd = string.Format("\"{0}\" /LogToConsole=false /LogFile='' \"{1}\"", sInstallUtilPath, sSALserverExePath);
                        Interaction.Shell(sCmd, AppWinStyle.Hide, true, -1);
                    }
                }
            }
        }

        private static void UninstallService()
        {
            if (Directory.Exists(sSALPath))
            {
                sSALserverExePath = Path.Combine(sSALPath, "KSALicenseService.exe");
                if (File.Exists(sSALserverExePath) && File.Exists(sInstallUtilPath))
                {
                    // Same command as in InstallService with /u added, so InstallUtil runs the
                    // uninstall.
                    sCmd = string.Format("\"{0}\" /LogToConsole=false /u /LogFile='' \"{1}\"", sInstallUtilPath, sSALserverExePath);
                    Interaction.Shell(sCmd, AppWinStyle.Hide, true, -1);
                }
            }
        }
    }
}
