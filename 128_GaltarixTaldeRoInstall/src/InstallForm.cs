/*
 * Builds a WinForms dialog from the shared ProductInfo and the run's entity. Pressing start runs
 * InstallManager.Install with screens, then shows msiexec's exit code and the log path.
 * AgilityCommon.ProductInfo must be set before the form is built, since the heading reads its name
 * and version.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Galtarix.TaldeRo.Install.Common;

namespace Galtarix.TaldeRo.Install
{
    /// <summary>
    /// The screen of an install run: what is about to happen, the start and cancel buttons, and
    /// msiexec's outcome.
    /// </summary>
    public class InstallForm : Form
    {
        private readonly ConfigurationEntity _configurationEntity;
        private readonly TextBox _status = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical, Dock = DockStyle.Fill };
        private readonly Button _start = new Button { AutoSize = true };

        public InstallForm(ConfigurationEntity configurationEntity, string titleKey)
        {
            _configurationEntity = configurationEntity;
            ProductInfoEntity product = AgilityCommon.ProductInfo;
            Text = Resource("TOTAL_AGILITY_CAPTION");
            Size = new Size(560, 360);
            StartPosition = FormStartPosition.CenterScreen;

            var heading = new Label { Dock = DockStyle.Top, Height = 40, Font = new Font(Font.FontFamily, 12, FontStyle.Bold), Text = string.Format(Resource(titleKey), product.ProductName, product.Version) };
            // Shows the action and mode as their enum names, e.g. "Uninstall" and
            // "ClientOrServer".
            var details = new Label { Dock = DockStyle.Top, Height = 40, Text = string.Format(Resource("ACTION_TEXT"), configurationEntity.InstallAction, AgilityCommon.InstallMode) };
            _status.Text = Resource("READY_TEXT");
            _start.Text = Resource("START_BUTTON");
            _start.Click += OnStart;
            var cancel = new Button { AutoSize = true, Text = Resource("CANCEL_BUTTON"), DialogResult = DialogResult.Cancel };
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 40 };
            buttons.Controls.Add(cancel);
            buttons.Controls.Add(_start);
            CancelButton = cancel;
            // Docking lays out the last-added control first. So the buttons and heading take their
            // edges before the details label sits below the heading, and the Fill status box takes
            // what remains.
            Controls.Add(_status);
            Controls.Add(details);
            Controls.Add(heading);
            Controls.Add(buttons);
        }

        private static string Resource(string key) => ResourceHelper.GetText(Constants.ResourceFileName, key);

        private void OnStart(object sender, EventArgs e)
        {
            _start.Enabled = false;
            Cursor = Cursors.WaitCursor;
            // This call returns only when msiexec has exited. The button is never re-enabled, so
            // one screen starts one run.
            int exitCode = InstallManager.Install(_configurationEntity, false);
            Cursor = Cursors.Default;
            // Exit code 0 picks DONE_TEXT. Any other code, including -1 when msiexec could not
            // start, picks FAILED_TEXT. Both texts get the code and the log path as format
            // arguments.
            _status.Text = string.Format(Resource(exitCode == 0 ? "DONE_TEXT" : "FAILED_TEXT"), exitCode, InstallCommon.LogFile);
        }
    }
}
