/*
 * Runs WriteSpecialLanguageRegister.exe under mono against a registry shared through
 * MONO_REGISTRY_PATH, and checks both what it prints and what it writes below HKLM\SOFTWARE. Valid
 * /T and /L arguments must write the language's native name under the given key and print nothing.
 * Each wrong argument must print its numbered WriteReg failed message and leave the ru value
 * unwritten.
 */
using System;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;
using Xunit;

namespace WriteSpecialLanguageRegister.Tests
{
    public class WriteSpecialLanguageRegisterTests
    {
        private const string Languages = @"SOFTWARE\Galtarix\Transformation\4.0\Languages";

        static WriteSpecialLanguageRegisterTests()
        {
            // Mono keeps HKLM in files: a registry of the test's own, shared with the program it starts.
            string registry = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry");
            if (Directory.Exists(registry)) Directory.Delete(registry, true);
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", registry);
            // The Languages key exists before any run, so the program's writes go into a key that
            // is already there.
            Registry.LocalMachine.CreateSubKey(Languages).Close();
        }

        private static string Run(string arguments)
        {
            string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WriteSpecialLanguageRegister.exe");
            var start = new ProcessStartInfo("mono", "\"" + exe + "\" " + arguments) { UseShellExecute = false, RedirectStandardOutput = true };
            using (Process p = Process.Start(start))
            {
                // Standard output is read to the end before WaitForExit, so a full output pipe
                // cannot hold the program up.
                string output = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                return output;
            }
        }

        [Theory]
        [InlineData("ja", "", "ja", "日本語")]
        [InlineData("zh", " /win64 yes", "zh-CN", "简体中文")]
        public void WritesTheLanguageValueUnderHklmSoftware(string language, string win64, string name, string value)
        {
            // Empty output means success; with /win64 yes, language zh is written under the name
            // zh-CN.
            Assert.Equal("", Run(@"/T ""Galtarix\Transformation\4.0\Languages"" /L " + language + win64));

            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(Languages))
                Assert.Equal(value, key.GetValue(name));
        }

        [Theory]
        [InlineData("/T Galtarix /L", "WriteReg failed (1)")]
        [InlineData("/X Galtarix /L ru", "WriteReg failed (2)=/X")]
        [InlineData("/T Galtarix /X ru", "WriteReg failed (3)=/X")]
        [InlineData("/T Galtarix /L de", "WriteReg failed (4)=de")]
        [InlineData("/T Galtarix /L ru /x64 yes", "WriteReg failed (5)=/x64")]
        [InlineData("/T Galtarix /L ru /win64 maybe", "WriteReg failed (6)=maybe")]
        public void RejectsWrongArgumentsAndWritesNothing(string arguments, string message)
        {
            // The parent key exists, so a missing ru value comes from the program's refusal and
            // not from a missing key.
            Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix").Close();

            Assert.StartsWith(message, Run(arguments));

            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Galtarix"))
                Assert.Null(key.GetValue("ru"));
        }
    }
}
