/*
 * Fills a drop-down with the data source names that the server reports for an ODBC connection. On
 * OK it builds a connection object from the picked name, the user and the password. The server
 * connection opens in the constructor and closes whenever the form closes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.AdministrationUI.RelationalDatabase
{
    /// <summary>
    /// Picks an ODBC data source of the server (the server lists its data source names), with the
    /// user and password that it takes, if any.
    /// </summary>
    public class OdbcConnectionDialog : Form
    {
        private readonly QUANODORConfigProxy _configProxy;
        private ComboBox comboBox_DataSource;
        private TextBox txt_Username;
        private TextBox txt_Password;

        public RelationalConnectionObject ConnectionObject { get; private set; }

        public OdbcConnectionDialog(LoginCredentials credentials)
        {
            InitializeComponent();
            try
            {
                // On failure the message is shown and the dialog still opens, with an empty list
                // and no proxy.
                _configProxy = ConnectionHelper.Connect(credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn,
                    credentials.Domain, credentials.Username, credentials.GetPassword(), true);
                comboBox_DataSource.Items.AddRange(_configProxy.GetListOfDatabasesFromRelationalDatabaseServer(new RelationalConnectionObject { Type = eRelationalServerType.ODBC }).ToArray());
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        public void SetSelectedDatabase(string dataSourceName)
        {
            // The box is a drop-down list, so this matches against the names the constructor
            // loaded.
            comboBox_DataSource.Text = dataSourceName;
        }

        private void button_OK_Click(object sender, EventArgs e)
        {
            // A local copy is passed by reference, so whatever the encrypter does to it leaves the
            // text box unchanged.
            string password = txt_Password.Text;
            // Nothing checks that a source was picked; with none, Database is the empty text of
            // the box.
            ConnectionObject = new RelationalConnectionObject
            {
                Type = eRelationalServerType.ODBC,
                Database = comboBox_DataSource.Text,
                Username = txt_Username.Text,
                Password = Encrypter.GetEncryptableByteArrayFromString(ref password)
            };
            DialogResult = DialogResult.OK;
            Close();
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            // Null when the constructor's connection failed.
            if (_configProxy != null)
            {
                _configProxy.CloseProxy();
            }
            base.OnFormClosing(e);
        }

        private void InitializeComponent()
        {
            comboBox_DataSource = new ComboBox { Location = new Point(120, 12), Size = new Size(230, 21), DropDownStyle = ComboBoxStyle.DropDownList };
            txt_Username = new TextBox { Location = new Point(120, 40), Size = new Size(230, 20) };
            txt_Password = new TextBox { Location = new Point(120, 66), Size = new Size(230, 20), UseSystemPasswordChar = true };
            var ok = new Button { Text = "OK", Location = new Point(194, 100), Size = new Size(75, 23) };
            var cancel = new Button { Text = MainAdministrationDialog_lng.Cancel, Location = new Point(275, 100), Size = new Size(75, 23), DialogResult = DialogResult.Cancel };
            ok.Click += button_OK_Click;
            Controls.AddRange(new Control[] {
                new Label { Text = MainAdministrationDialog_lng.DataSource, Location = new Point(12, 15), AutoSize = true }, comboBox_DataSource,
                new Label { Text = MainAdministrationDialog_lng.UserName, Location = new Point(12, 43), AutoSize = true }, txt_Username,
                new Label { Text = MainAdministrationDialog_lng.Password, Location = new Point(12, 69), AutoSize = true }, txt_Password,
                ok, cancel });
            AcceptButton = ok;
            CancelButton = cancel;
            Text = "ODBC";
            ClientSize = new Size(362, 135);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
        }
    }
}
