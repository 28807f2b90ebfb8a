/*
 * Opens a culture-specific HTML help page in the system's default browser. ShowWebHelp first
 * resolves the help file. It looks under a help root path read through QuanodorRegistryKeyHandler,
 * or under a Help folder beside the executable when that path is empty, trying culture subfolders
 * in turn. If no file exists there, it asks the user to browse for one. ShowBrowser then takes the
 * browser executable from the registry's HTTP open command and starts it with a file URL for the
 * page, plus an optional topic query.
 */
using Galtarix.QUANODOR.Shared;

using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;

namespace Galtarix.QUANODOR.AdministrationUI
{
    /// <summary>
    /// Helper class with all methods for showing the help file
    /// </summary>
    public static class HelpAccessor
    {
        /// <summary>
        /// Name of the HTML help file.
        /// </summary>
        private const string HtmlHelpFileName = "Help.html";
        /// <summary>
        /// Appended to the localized label to form a dialog filter such as "Label (*.html)|*.html".
        /// </summary>
        private const string HtmlFilterMask = " (*.html)|*.html";
        private const string HelpSubFolder = "Help";
        private const string HttpRegKey = "HTTP\\shell\\open\\command";
        private const string QuanodorFolderName = "SearchAndMatchingServer";

        private static string GetSystemDefaultBrowser()
        {
            string name = string.Empty;
            Microsoft.Win32.RegistryKey key = null;

            try
            {
                // The default value of this key is the command line used to open http links; it is
                // opened read-only.
                key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(HttpRegKey, false);

                //trim off quotes
                if (key != null)
                    name = key.GetValue(null).ToString().ToLower().Replace("" + '\"', "");
                // Example: a value like "C:\Apps\Browser.exe" -url "%1" becomes
                // c:\apps\browser.exe -url %1 after lowercasing and quote removal, and is cut just
                // after the last ".exe".
                if (!name.EndsWith("exe"))
                    name = name.Substring(0, name.LastIndexOf(".exe") + 4);
            }
            catch (Exception)
            {
                // Any failure shows a message and then returns name as it stood at that moment, so
                // the caller's empty check can still stop the launch.
                MessageBox.Show(ModHelp_lng.CannotFindBrowser);
            }
            finally
            {
                // The registry key is released on every path, including after an exception.
                if (key != null) key.Close();
            }
            return name;
        }

        private static void ShowBrowser(int topicId, string helpFilePath, string msgBoxTitle)
        {
            string browserpath = null;

            browserpath = GetSystemDefaultBrowser();

            if (string.IsNullOrEmpty(browserpath))
            {
                MessageBox.Show(ModHelp_lng.CannotFindBrowser, msgBoxTitle);
                return;
            }

            string args = "file:///" + helpFilePath;
            args = args.Replace(" ", "%20");
            // A topic id of zero or less opens the page without a "?cs=" query.
            if (topicId > 0)
            {
                args += "?cs=" + topicId;
            }

            try
            {
                Process.Start(browserpath, args);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        public static void ShowWebHelp(int topicId, string msgBoxTitle)
        {
            try
            {
                string path = GetHelpfilePath(msgBoxTitle);
                // An empty path means the user cancelled the search, so nothing is opened and no
                // further message is shown.
                if (string.IsNullOrEmpty(path))
                    return;

                ShowBrowser(topicId, path, msgBoxTitle);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        private static string GetHelpfilePath(string msgBoxTitle)
        {
            // First, read the registry key value
            string rootPath = QuanodorRegistryKeyHandler.HelpRootPath();
            string filePath = null;
            if (string.IsNullOrEmpty(rootPath))
            {
                // No key found -> search in application folder.
                filePath = SearchHelpFileInApplicationFolder(QuanodorFolderName);
            }
            else
            {
                // We have the base path -> search subfolders with different cultures
                filePath = TryDifferentCultureSubfolders(rootPath, QuanodorFolderName);
            }

            // File.Exists is false for a null or empty path, so either lookup branch falls through
            // to the user prompt.
            if (File.Exists(filePath))
                return filePath;

            // Help not found. Show message in addition and let the User search for the file himself.
            return GetHelpFileByUser(rootPath, msgBoxTitle);
        }

        private static string SearchHelpFileInApplicationFolder(string moduleName)
        {
            var applicationPath = Application.StartupPath;
            string searchHelpPath = TryDifferentCultureSubfolders(Path.Combine(applicationPath, HelpSubFolder), moduleName);
            return searchHelpPath;
        }

        private static string GetHelpFileByUser(string rootPath, string msgBoxTitle)
        {
            DialogResult dlgresult = MessageBox.Show(string.Format(ModHelp_lng.CannotFindFile, HtmlHelpFileName),
                                                    msgBoxTitle, MessageBoxButtons.OKCancel);
            if (dlgresult == DialogResult.OK)
            {
                using (OpenFileDialog dlg = new OpenFileDialog() { Filter = ModHelp_lng.HelpFiles + HtmlFilterMask,
                                                            InitialDirectory = rootPath,
                                                            FileName = HtmlHelpFileName })
                {
                    if (dlg.ShowDialog() == DialogResult.OK)
                        return dlg.FileName;
                }
            }

            // Returned when the user cancels either the prompt or the file dialog.
            return string.Empty;
        }

        private static string TryDifferentCultureSubfolders(string rootPath, string moduleName)
        {
            // This relative part (module folder plus Help.html) is placed under each culture
            // folder tried below.
            string candidate = Path.Combine(moduleName, HtmlHelpFileName);
            // Example: a UI culture of "de-CH" tries root\de-CH, then root\de, then root\en.
            string currentCulture = System.Threading.Thread.CurrentThread.CurrentUICulture.Name;
            string mainCulture = GetMainCulture(currentCulture);

            // First, try the user culture
            string FullPath = Path.Combine(rootPath, currentCulture, candidate);
            if (File.Exists(FullPath))
                return FullPath;

            // Second, try the user culture without regional information
            FullPath = Path.Combine(rootPath, mainCulture, candidate);
            if (File.Exists(FullPath))
                return FullPath;

            // Third, try the english version
            FullPath = Path.Combine(rootPath, "en", candidate);
            if (File.Exists(FullPath))
                return FullPath;

            // Return the english version. We'll display an error message if this file doesn't exist.
            return FullPath;
        }

        private static string GetMainCulture(string culture)
        {
            // Only the last dash is cut, so "zh-Hant-TW" yields "zh-Hant". A name without a dash,
            // including the empty invariant name, is returned unchanged.
            if (culture.LastIndexOf("-") > 0)
            {
                return culture.Substring(0, culture.LastIndexOf("-"));
            }
            return culture;
        }
    }
}
