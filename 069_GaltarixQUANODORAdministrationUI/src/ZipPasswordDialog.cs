/*
 * A modal dialog that collects a package password. With confirmPassword set, the second box and
 * its label are shown and OK refuses entries that differ; otherwise only the first box counts. The
 * title is the file name without its folder.
 */
using System;
using System.IO;
using System.Windows.Forms;

namespace Galtarix.QUANODOR.AdministrationUI
{
    /// <summary>
    /// Asks for the password of an export package: for an export twice (both must match), for an
    /// import once.
    /// </summary>
    public class ZipPasswordDialog : Form
    {
        private readonly bool _confirmPassword;
        private TextBox _password;
        private TextBox _confirmation;

        public string Password
        {
            get { return _password.Text; }
        }

        public ZipPasswordDialog(bool confirmPassword, string zipFileName)
        {
            // The flag is stored before InitializeComponent because that method reads it to set
            // the visibility of the confirmation controls.
            _confirmPassword = confirmPassword;
            InitializeComponent();
            Text = Path.GetFileName(zipFileName);
        }

        private void button_OK_Click(object sender, EventArgs e)
        {
            // On a mismatch the dialog stays open with both entries kept.
            if (_confirmPassword && _password.Text != _confirmation.Text)
            {
                MessageBox.Show(MainAdministrationDialog_lng.ZipPasswordsDiffer, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // Cancel and Escape return Cancel through CancelButton and never reach this check.
            DialogResult = DialogResult.OK;
            Close();
        }

        private void InitializeComponent()
        {
            _password = new TextBox { Location = new System.Drawing.Point(150, 12), Size = new System.Drawing.Size(200, 20), UseSystemPasswordChar = true };
            _confirmation = new TextBox { Location = new System.Drawing.Point(150, 40), Size = new System.Drawing.Size(200, 20), UseSystemPasswordChar = true, Visible = _confirmPassword };
            var ok = new Button { Text = "OK", Location = new System.Drawing.Point(194, 72), Size = new System.Drawing.Size(75, 23) };
            var cancel = new Button { Text = MainAdministrationDialog_lng.Cancel, Location = new System.Drawing.Point(275, 72), Size = new System.Drawing.Size(75, 23), DialogResult = DialogResult.Cancel };
            ok.Click += button_OK_Click;
            Controls.AddRange(new Control[] {
                new Label { Text = MainAdministrationDialog_lng.ZipPassword, Location = new System.Drawing.Point(12, 15), AutoSize = true }, _password,
                new Label { Text = MainAdministrationDialog_lng.ZipPasswordConfirmation, Location = new System.Drawing.Point(12, 43), AutoSize = true, Visible = _confirmPassword }, _confirmation,
                ok, cancel });
            AcceptButton = ok;
            CancelButton = cancel;
            ClientSize = new System.Drawing.Size(362, 107);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
        }
    }
}
