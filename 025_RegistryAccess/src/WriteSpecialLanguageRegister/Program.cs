/*
 * Command-line tool that writes one language-specific value into HKLM\SOFTWARE\<target>. It checks
 * each argument at a fixed position, looks up the value name and data in language resources,
 * optionally picks the 64-bit registry view, then hands off to registry.writeRegistryKey. Any
 * failure prints a numbered message and returns without writing.
 */
using System;
using System.Text;
using System.IO;

using RegistryAccess;

namespace WriteSpecialLanguageRegister
{
    class Program
    {
        static System.Resources.ResourceManager m_ResMgr = WriteReg.Resources_Languages.ResourceManager;
        
        static void Main(string[] args)
        {
            string regPath = null;
            string language = null;
            string regKeyName = null;
            string regKeyValue = null;
            bool reg_win64 = false;

            // GetCommandLineArgs includes the executable at index 0, so 5 means "/T target /L
            // language" and 7 adds "/win64 yes|no". A count of 6 would leave /win64 without its
            // value.
            if (Environment.GetCommandLineArgs().Length < 5 || Environment.GetCommandLineArgs().Length > 7 || Environment.GetCommandLineArgs().Length == 6)
            {
                Console.WriteLine("WriteReg failed (1): Not enough or too much command line parameters.");
                return;
            }
            if (Environment.GetCommandLineArgs()[1] != "/T")
            {
                Console.WriteLine("WriteReg failed (2)=" + Environment.GetCommandLineArgs()[1] + ": \"/T <registry target>\" expected.");
                return;
            }
            regPath = Environment.GetCommandLineArgs()[2];
            if (Environment.GetCommandLineArgs()[3] != "/L")
            {
                Console.WriteLine("WriteReg failed (3)=" + Environment.GetCommandLineArgs()[3] + ": \"/L <language>\" expected.");
                return;
            }
            language = Environment.GetCommandLineArgs()[4];
            // Resource names are built by suffixing the language, so "de" reads "de_Key" and
            // "de_Value". An unknown name gives null and is rejected below.
            regKeyName = m_ResMgr.GetString(language + "_Key");
            regKeyValue = m_ResMgr.GetString(language + "_Value");
            if(string.IsNullOrEmpty(regKeyName) || string.IsNullOrEmpty(regKeyValue))
            {
                Console.WriteLine("WriteReg failed (4)=" + Environment.GetCommandLineArgs()[4] + ": Language \"" + language + "\" not supported.");
                return;
            }
            if (Environment.GetCommandLineArgs().Length > 5)
            {
                if(Environment.GetCommandLineArgs()[5].ToLower() != "/win64")
                {
                    Console.WriteLine("WriteReg failed (5)=" + Environment.GetCommandLineArgs()[5] + ": \"/win64\" expected.");
                    return;
                }
                else
                {
                    string win64 = Environment.GetCommandLineArgs()[6];
                    // ToLower makes this case-insensitive, so "YES" and "No" are accepted.
                    if(win64.ToLower() == "yes")
                    {
                        reg_win64 = true;
                    }
                    else if (win64.ToLower() == "no")
                    {
                        reg_win64 = false;
                    }
                    else
                    {
                        Console.WriteLine("WriteReg failed (6)=" + Environment.GetCommandLineArgs()[6] + ": \"yes/no\" expected.");
                        return;
                    }
                }
            }
            // writeRegistryKey only opens the key and never creates it, so a missing
            // SOFTWARE\<target> key silently writes nothing and prints no message.
            registry.writeRegistryKey("HKLM", Path.Combine("SOFTWARE", regPath), regKeyName, regKeyValue, reg_win64);
        }
    }
}
