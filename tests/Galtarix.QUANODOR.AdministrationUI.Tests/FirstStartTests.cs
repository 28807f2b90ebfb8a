using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace Galtarix.QUANODOR.AdministrationUI.Tests
{
  public class FirstStartTests
  {
    /// <summary>
    /// A user who never connected, with the recent servers' value written as the README writes it (the file of
    /// Mono's HKCU, as the installer would leave it): the window asks for a server in its connect dialog.
    /// </summary>
    [Fact]
    public void WithTheRecentServersValueAsTheReadmeWritesIt_TheWindowOpensItsConnectDialog()
    {
      Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(@"SOFTWARE\Galtarix\SearchMatchingServer", false);
      string key = Path.Combine(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "CurrentUser", "software", "galtarix", "searchmatchingserver", "5.5");
      Directory.CreateDirectory(key);
      File.WriteAllText(Path.Combine(key, "values.xml"), "<values><value name=\"RecentServers\" type=\"string\"></value></values>");

      bool connectDialogShown = false;
      var otherWindows = new List<string>();
      var ui = new Thread(() =>
      {
        // the user: cancels the connect dialog; any other window that opens is noted and closed
        var timer = new System.Windows.Forms.Timer { Interval = 200 };
        timer.Tick += (sender, e) =>
        {
          foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
          {
            if (form is ConnectServerDialog)
            {
              connectDialogShown = true;
              form.DialogResult = DialogResult.Cancel;
            }
            else if (!(form is DlgConnectionToServer))
            {
              otherWindows.Add(form.Text + ": " + string.Join(" ", form.Controls.Cast<Control>().Select(control => control.Text)));
              form.Close();
            }
          }
        };
        timer.Start();
        new DlgConnectionToServer().Dispose();
        timer.Stop();
      });
      ui.SetApartmentState(ApartmentState.STA);
      ui.Start();

      Assert.True(ui.Join(TimeSpan.FromSeconds(60)));
      Assert.Empty(otherWindows);
      Assert.True(connectDialogShown);
    }
  }
}
