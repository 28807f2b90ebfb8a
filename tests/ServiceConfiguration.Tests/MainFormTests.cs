/*
 * Opens the MainForm configuration window on a single-threaded apartment thread, drives it through
 * private controls found by reflection, and checks what Apply writes to the registry. The
 * constructor writes the capture host's installation key and the scheduler service's account
 * before each test. WithForm runs a test's steps on the window's thread and rethrows any failure
 * there, including exceptions reported through Application.ThreadException, so assertions inside
 * the steps fail the test. After the window closes, a new Configuration reads the values back,
 * which shows they were stored and not only held by the window.
 */
using System;
using System.ComponentModel;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Galtarix.Mailroom.Application;
using Microsoft.Win32;
using Xunit;

namespace ServiceConfiguration.Tests
{
    /// <summary>
    /// The settings window as the program opens it, under Xvfb, with the capture host's
    /// installation key in the test's registry.
    /// </summary>
    public class MainFormTests
    {
        /// <summary>
        /// Apply stores the server settings under this key, such as MaxBatches and Username.
        /// </summary>
        private const string ServerKey = @"SOFTWARE\Galtarix\Transformation\4.0\Server";

        /// <summary>
        /// xUnit makes a new instance for each test, so these values are written again before every
        /// test.
        /// </summary>
        public MainFormTests()
        {
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix Image Products\Ascent Capture\3.0"))
            {
                key.SetValue("ServerPath", "/tmp");
                key.SetValue("CurrentVersion", "10.2");
                key.SetValue("AppTitle", "Galtarix Capture 10.2");
            }
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SYSTEM\CurrentControlSet\Services\Server Scheduler"))
            {
                key.SetValue("ObjectName", "LocalSystem");
            }
        }

        /// <summary>
        /// Reads a private field of MainForm by name; a wrong name gives a null FieldInfo and so a
        /// NullReferenceException.
        /// </summary>
        private static T Find<T>(Form form, string name) where T : Control
        {
            return (T)typeof(MainForm).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
        }

        /// <summary>
        /// Opens the window on a thread of its own, runs the steps on it and closes it.
        /// </summary>
        private static void WithForm(Action<MainForm, Configuration> steps)
        {
            Exception error = null;
            Thread ui = new Thread(() =>
            {
                // Exceptions from event handlers during the message loop are reported here rather
                // than reaching the catch below, so they are kept too.
                Application.ThreadException += (sender, e) => error = e.Exception;
                try
                {
                    using (MainForm form = new MainForm())
                    {
                        form.Show();
                        // as the window manager activates the window
                        typeof(Form).GetMethod("OnActivated", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { EventArgs.Empty });
                        Application.DoEvents();
                        // The configuration is the object the property grid edits, so changing it
                        // acts on the same settings Apply writes.
                        steps(form, (Configuration)Find<PropertyGrid>(form, "_propertyGrid").SelectedObject);
                        Application.Exit();
                    }
                }
                catch (Exception ex)
                {
                    // An error already reported through ThreadException is kept over one caught
                    // later.
                    error = error ?? ex;
                }
            });
            // Windows Forms needs a single-threaded apartment thread.
            ui.SetApartmentState(ApartmentState.STA);
            ui.Start();
            // Join waits until the steps and the window are done, and only then is the error
            // checked.
            ui.Join();
            if (error != null)
            {
                throw new Exception("On the form's thread", error);
            }
        }

        [Fact]
        public void SettingsAndTheCaptureLogonAreCommittedToTheRegistryOnApply()
        {
            WithForm((form, configuration) =>
            {
                Assert.Equal("Logon to Galtarix Capture", Find<GroupBox>(form, "gpbLogonAC").Text);
                Assert.Equal("LocalSystem", Find<Label>(form, "lblAccountSchedulerServiceName").Text);
                // Nothing has changed yet, so Apply starts disabled.
                Assert.False(Find<Button>(form, "btnApply").Enabled);

                // as the property grid sets a value
                TypeDescriptor.GetProperties(configuration)["RegistryKeyMaxBatches"].SetValue(configuration, 6);
                Find<TextBox>(form, "txtUsernameAC").Text = "capture";
                Find<TextBox>(form, "txtPasswordAC").Text = "secret";
                Find<TextBox>(form, "txtConfirmPasswordAC").Text = "secret";
                // Typing alone stores nothing: Username reaches the registry only on Apply.
                Assert.Null(Registry.GetValue(@"HKEY_LOCAL_MACHINE\" + ServerKey, "Username", null));
                Assert.True(Find<Button>(form, "btnApply").Enabled);

                Find<Button>(form, "btnApply").PerformClick();

                Assert.False(Find<Button>(form, "btnApply").Enabled);
                Assert.True(Find<Button>(form, "btnRestart").Enabled);
                Assert.Equal("The Server Scheduler must be restarted for the changes to take effect.", Find<StatusBar>(form, "stbStatus").Text);
            });

            // A new Configuration reads from the registry, so equal values show that Apply
            // committed them.
            Configuration readBack = new Configuration();
            Assert.Equal(6, readBack.RegistryKeyMaxBatches);
            Assert.Equal("capture", readBack.UserName);
            Assert.Equal("secret", readBack.Password);
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(ServerKey))
            {
                // The value equals the int 6, so it is stored as a number and not as a string.
                Assert.Equal(6, key.GetValue("MaxBatches"));
                Assert.Equal("capture", key.GetValue("Username"));
            }
        }

        [Fact]
        public void AChangedServiceLanguageAsksToRestartBothServices()
        {
            WithForm((form, configuration) =>
            {
                configuration.ServiceLanguage = "de";
                Find<Button>(form, "btnApply").PerformClick();

                Assert.Equal("The services must be restarted for the changes to take effect.", Find<StatusBar>(form, "stbStatus").Text);
            });

            Assert.Equal("de", new Configuration().ServiceLanguage);
        }
    }
}
