/*
 * Collects the server, port and credentials for the administration tool and checks them by
 * actually connecting. A connection counts as successful only if it reads the server type, and for
 * a load balancer the cluster node count as well. After that it publishes LoginCredentials and
 * moves the server to the front of a recent-servers list. That list is capped at ten entries and
 * saved to the registry joined by '|'. The constructor fills the controls from the given
 * credentials. ShowDialogIfRequired can then connect silently and skip the dialog, and otherwise
 * the OK button retries until a connection succeeds or the user cancels.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.AdministrationUI
{
    /// <summary>
    /// The login: the server (one of the recent servers or a new one), its port, and single
    /// sign-on or a domain user. OK connects and reads the server's type; only a server that
    /// answered closes the dialog and goes first in the recent servers.
    /// </summary>
    public class ConnectServerDialog : Form
    {
        /// <summary>
        /// Read only by ShowDialogIfRequired to decide whether a silent connection attempt comes
        /// before showing the form.
        /// </summary>
        private readonly bool _connectWithoutAsking;
        /// <summary>
        /// Mirrors the combo box items and the registry value, newest first, at most ten entries.
        /// </summary>
        private readonly List<ServerItem> _recentServers = new List<ServerItem>();
        /// <summary>
        /// Written only by a TryConnect that got as far as querying the server.
        /// </summary>
        private eInstanceType _serverType;
        /// <summary>
        /// Stays 0 unless the server reported itself as a load balancer.
        /// </summary>
        private int _numberNodesIfLoadBalancer;

        private ComboBox comboBox_ServerName;
        private TextBox textBox_ServerPort;
        private CheckBox checkBox_SingleSignOn;
        private TextBox textBox_Domain;
        private TextBox textBox_Username;
        private TextBox textBox_Password;

        public LoginCredentials LoginCredentials { get; private set; }

        /// <summary>
        /// With connectWithoutAsking, credentials that name a server are tried first, and the
        /// dialog only shows when they fail.
        /// </summary>
        public ConnectServerDialog(LoginCredentials credentials, bool connectWithoutAsking)
        {
            _connectWithoutAsking = connectWithoutAsking;
            InitializeComponent();
            // The recent servers are loaded before the server text is set, so the name from the
            // credentials is what the combo box shows.
            LoadRecentServers();
            comboBox_ServerName.Text = credentials.ServerName;
            textBox_ServerPort.Text = credentials.ServerPort.ToString();
            checkBox_SingleSignOn.Checked = credentials.IsSingleSignOn;
            textBox_Domain.Text = credentials.Domain;
            textBox_Username.Text = credentials.Username;
            textBox_Password.Text = credentials.GetPassword();
        }

        public DialogResult ShowDialogIfRequired()
        {
            // Short-circuit order means no connection is tried without the flag or with an empty
            // server name. If the attempt fails, its error box has already been shown before the
            // dialog opens.
            if (_connectWithoutAsking && !string.IsNullOrEmpty(comboBox_ServerName.Text) && TryConnect())
            {
                return DialogResult.OK;
            }
            return ShowDialog();
        }

        public eInstanceType GetServerType()
        {
            return _serverType;
        }

        public int GetNumberNodesIfLoadBalancer()
        {
            return _numberNodesIfLoadBalancer;
        }

        private bool TryConnect()
        {
            int port;
            // A non-numeric port stops before any connection attempt and leaves the dialog open.
            if (!int.TryParse(textBox_ServerPort.Text, out port))
            {
                MessageBox.Show(string.Format(MainAdministrationDialog_lng.ServerPortNotValid, textBox_ServerPort.Text), MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
            // with single sign-on, the user who runs the administration
            var credentials = checkBox_SingleSignOn.Checked
                ? new LoginCredentials(comboBox_ServerName.Text, string.Empty, port, true, Environment.UserDomainName, Environment.UserName, string.Empty)
                : new LoginCredentials(comboBox_ServerName.Text, string.Empty, port, false, textBox_Domain.Text, textBox_Username.Text, textBox_Password.Text);
            QUANODORConfigProxy proxy = null;
            Cursor = Cursors.WaitCursor;
            try
            {
                // With single sign-on the credentials hold the current Windows domain and user
                // with an empty password, and the instance name is always empty.
                proxy = ConnectionHelper.Connect(credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn,
                    credentials.Domain, credentials.Username, credentials.GetPassword(), true);
                _serverType = proxy.GetSearchServerType();
                // The node list is fetched only for a load balancer; any other type records 0
                // nodes.
                _numberNodesIfLoadBalancer = _serverType == eInstanceType.LoadBalancer ? proxy.GetClusterNodes().Count : 0;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
            finally
            {
                // Runs on both success and failure, so the proxy is used only for these queries
                // and never kept.
                Cursor = Cursors.Default;
                if (proxy != null)
                {
                    proxy.CloseProxy();
                }
            }
            // Reached only after a successful query, so LoginCredentials stays unset until some
            // attempt succeeds.
            LoginCredentials = credentials;
            StoreRecentServer(credentials);
            return true;
        }

        private void LoadRecentServers()
        {
            string recentServers = QuanodorRegistryKeyHandler.RecentServers();
            if (!string.IsNullOrEmpty(recentServers))
            {
                foreach (string server in recentServers.Split('|'))
                {
                    _recentServers.Add(new ServerItem(server));
                }
            }
            comboBox_ServerName.Items.AddRange(_recentServers.ToArray());
        }

        private void StoreRecentServer(LoginCredentials credentials)
        {
            // Duplicates are matched on server name alone, ignoring case and port. For example,
            // connecting to "a" with the list [b, A, c] gives [a, b, c].
            _recentServers.RemoveAll(server => string.Equals(server.ServerName, credentials.ServerName, StringComparison.OrdinalIgnoreCase));
            _recentServers.Insert(0, new ServerItem(credentials.ServerName, credentials.ServerPort, credentials.InstanceName));
            // With 11 entries after the insert, RemoveRange(10, 1) drops the oldest one.
            if (_recentServers.Count > 10)
            {
                _recentServers.RemoveRange(10, _recentServers.Count - 10);
            }
            // The '|' separator here must match the Split in LoadRecentServers.
            QuanodorRegistryKeyHandler.SetRecentServers(string.Join("|", _recentServers.ConvertAll(server => server.Encode())));
        }

        private void button_OK_Click(object sender, EventArgs e)
        {
            if (TryConnect())
            {
                // The OK button has no DialogResult of its own, so a failed connection keeps the
                // dialog open.
                DialogResult = DialogResult.OK;
                Close();
            }
        }

        private void comboBox_ServerName_SelectedIndexChanged(object sender, EventArgs e)
        {
            textBox_ServerPort.Text = ((ServerItem)comboBox_ServerName.SelectedItem).ServerPort.ToString();
        }

        private void checkBox_SingleSignOn_CheckedChanged(object sender, EventArgs e)
        {
            // The fields are disabled because TryConnect ignores them under single sign-on.
            textBox_Domain.Enabled = textBox_Username.Enabled = textBox_Password.Enabled = !checkBox_SingleSignOn.Checked;
        }

        /// <summary>
        /// Enter triggers OK through AcceptButton, while Cancel closes the dialog through its
        /// DialogResult without connecting.
        /// </summary>
        private void InitializeComponent()
        {
            comboBox_ServerName = new ComboBox { Name = "comboBox_ServerName", Location = new Point(120, 12), Size = new Size(230, 21) };
            textBox_ServerPort = new TextBox { Name = "textBox_ServerPort", Location = new Point(120, 40), Size = new Size(80, 20) };
            checkBox_SingleSignOn = new CheckBox { Name = "checkBox_SingleSignOn", Text = MainAdministrationDialog_lng.SingleSignOn, Location = new Point(120, 66), AutoSize = true };
            textBox_Domain = new TextBox { Name = "textBox_Domain", Location = new Point(120, 92), Size = new Size(230, 20) };
            textBox_Username = new TextBox { Name = "textBox_Username", Location = new Point(120, 118), Size = new Size(230, 20) };
            textBox_Password = new TextBox { Name = "textBox_Password", Location = new Point(120, 144), Size = new Size(230, 20), UseSystemPasswordChar = true };
            var ok = new Button { Name = "button_OK", Text = "OK", Location = new Point(194, 178), Size = new Size(75, 23) };
            var cancel = new Button { Name = "button_Cancel", Text = MainAdministrationDialog_lng.Cancel, Location = new Point(275, 178), Size = new Size(75, 23), DialogResult = DialogResult.Cancel };
            comboBox_ServerName.SelectedIndexChanged += comboBox_ServerName_SelectedIndexChanged;
            checkBox_SingleSignOn.CheckedChanged += checkBox_SingleSignOn_CheckedChanged;
            ok.Click += button_OK_Click;
            Controls.AddRange(new Control[] {
                new Label { Text = MainAdministrationDialog_lng.Server, Location = new Point(12, 15), AutoSize = true }, comboBox_ServerName,
                new Label { Text = MainAdministrationDialog_lng.Port, Location = new Point(12, 43), AutoSize = true }, textBox_ServerPort,
                checkBox_SingleSignOn,
                new Label { Text = MainAdministrationDialog_lng.Domain, Location = new Point(12, 95), AutoSize = true }, textBox_Domain,
                new Label { Text = MainAdministrationDialog_lng.UserName, Location = new Point(12, 121), AutoSize = true }, textBox_Username,
                new Label { Text = MainAdministrationDialog_lng.Password, Location = new Point(12, 147), AutoSize = true }, textBox_Password,
                ok, cancel });
            AcceptButton = ok;
            CancelButton = cancel;
            Name = "ConnectServerDialog";
            Text = MainAdministrationDialog_lng.ConnectToServer;
            ClientSize = new Size(362, 213);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
        }
    }
}
