/*
 * A modal Windows Forms dialog collects a server name, port and, unless single sign-on is used,
 * Windows credentials for a new cluster node. It checks them by connecting before closing with OK.
 * The constructor reads the recent-server list from the registry and preselects a server other
 * than the one the caller is logged in to. On Add, TryConnectToServer fills ClusterNode, connects
 * and counts the server's databases. Only a successful connection moves that server to the front
 * of the recent list and saves the list back. The caller reads ClusterNode after the dialog
 * returns OK.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.ConfigInterface;

namespace Galtarix.QUANODOR.AdministrationUI
{
    public class AddNodeToClusterDialog : Form
    {
        /// <summary>
        /// Recent servers, most recent first. It is filled by LoadRecentServerNamesFromRegistry and
        /// reordered by StoreRecentServerConnection, which trims it to ten entries when it adds a
        /// new one.
        /// </summary>
        private List<ServerItem> m_RecentServerNames = null;
        /// <summary>
        /// Filled gradually: the constructor seeds the login domain, user and password, and
        /// TryConnectToServer sets the server, port and per-node credentials.
        /// </summary>
        public ClusterNode ClusterNode { get; private set; }
        private LoginCredentials _loginCredentials;
        /// <summary>
        /// When true, Add skips the confirmation for servers that already hold databases.
        /// </summary>
        private bool _isFirstNode;
        /// <summary>
        /// Mirrors PasswordTextBox on every change, so the show-password handlers can copy the text
        /// between the masked and plain boxes.
        /// </summary>
        private string _password;

        private IContainer components;
        private Button button_Add;
        private Button button_Cancel;
        private TextBox textBox_ServerPort;
        private Label label_ServerPort;
        private ComboBox cmbServerName;
        private Button button_SelectQUANODORInNetwork;
        private Label label_ServerName;
        private ToolTip toolTip_Manager;
        private Button button_Help;
        private GroupBox CredentialsGroupBox;
        private Label PasswordLabel;
        private Label UserLabel;
        private MaskedTextBox PasswordTextBox;
        private TextBox UserTextBox;
        private Button ShowPasswordButton;
        private TextBox PlainPasswordTextBox;

        public AddNodeToClusterDialog(LoginCredentials credentials, bool isFirstNodeInList)
        {
            InitializeComponent();
            SetupDebugCredentials();
            _isFirstNode = isFirstNodeInList;

            // The dialog works on its own LoginCredentials instance built from the argument.
            // Discovery later writes ServerName into this instance.
            _loginCredentials = new LoginCredentials(credentials);
            InitializeMembers();
            // Must run before SetMembersSettingsToGUI, which reads m_RecentServerNames without a
            // null check.
            LoadRecentServerNamesFromRegistry();
            SetMembersSettingsToGUI();

            AdjustControlsSsoSetting(credentials);
        }

        private void SetupDebugCredentials()
        {
        }

        private void AdjustControlsSsoSetting(LoginCredentials credentials)
        {
            // With single sign-on, no separate Windows credentials are needed, so the credentials
            // box is hidden. The form shrinks to 96 pixels high and the buttons move up into the
            // freed space; otherwise the form is 195 high.
            if (credentials.IsSingleSignOn)
            {
                ClientSize = new Size(396, 96);
                CredentialsGroupBox.Visible = false;
                button_Add.Location = new Point(72, 63);
                button_Cancel.Location = new Point(178, 63);
                button_Help.Location = new Point(284, 63);
            }
            else
            {
                CredentialsGroupBox.Visible = true;
                ClientSize = new Size(396, 195);
                button_Add.Location = new Point(72, 159);
                button_Cancel.Location = new Point(178, 159);
                button_Help.Location = new Point(284, 159);
            }
        }

        private void InitializeMembers()
        {
            // Server name, instance and port start empty or zero and are only filled when
            // TryConnectToServer runs.
            ClusterNode = new ClusterNode(string.Empty, string.Empty, 0, false, _loginCredentials.Domain, _loginCredentials.Username, _loginCredentials.GetPassword());
        }

        /// <summary>
        /// Sets GUI memebers with last used settings.
        /// </summary>
        private void SetMembersSettingsToGUI()
        {
            string serverName = string.Empty;
            int serverPort = 0;

            // fill with recent server names
            cmbServerName.Items.Clear();
            foreach (ServerItem si in m_RecentServerNames)
                cmbServerName.Items.Add(si);
            
            // get last used servername that is not in login credentials
            if ((m_RecentServerNames.Count > 1) && (m_RecentServerNames[0].ServerName == _loginCredentials.ServerName) && 
                (m_RecentServerNames[0].ServerPort == _loginCredentials.ServerPort))
            {
                serverName = m_RecentServerNames[1].ServerName;
                serverPort = m_RecentServerNames[1].ServerPort;
            }
            else if (m_RecentServerNames.Count >= 1)
            {
                // With one entry, or a first entry that differs from the login server, the first
                // entry is used. Example: login A:25000 with recent [A:25000] gives A with port
                // 22000, because an exact match falls back to that port.
                serverName = m_RecentServerNames[0].ServerName;
                serverPort = m_RecentServerNames[0].ServerPort;
                if (serverName == _loginCredentials.ServerName)
                    if (serverPort == _loginCredentials.ServerPort)
                        serverPort = 22000;
            }
            else
            {
                // No history: the login server is offered with port 22000.
                serverName = _loginCredentials.ServerName;
                serverPort = 22000;
            }
            cmbServerName.Text = serverName;
            textBox_ServerPort.Text = serverPort.ToString();
        }

        /// <summary>
        /// Shows a dialog to search for a QUANODOR server.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void button_SelectQUANODORInNetwork_Click(object sender, EventArgs e)
        {
            try
            {
                // The discovery dialog is opened with the current combo text. A chosen server
                // replaces both the name and the port shown.
                Galtarix.QUANODOR.Global.ServerDiscoveryDialog dlg = new Galtarix.QUANODOR.Global.ServerDiscoveryDialog(cmbServerName.Text);
                if (dlg.ShowDialog() == DialogResult.OK)
                {
                    Galtarix.QUANODOR.Global.BroadcastServerItem bsi = dlg.SelectedServer;
                    if (bsi != null)
                    {
                        _loginCredentials.ServerName = bsi.DisplayName;
                        cmbServerName.Text = bsi.DisplayName;
                        textBox_ServerPort.Text = bsi.ServerPort.ToString();
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void comboBox_ServerName_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Enter moves focus along the chain server name, then port, then the Add button.
            if (e.KeyChar == '\r')
            {
                textBox_ServerPort.Focus();
            }
        }

        private void textBox_ServerPort_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == '\r')
            {
                button_Add.Focus();
            }
        }

        /// <summary>
        /// Returns false after showing its own error message, so callers only need to stop. On
        /// success, dbCount holds the number of databases the server reports.
        /// </summary>
        private bool TryConnectToServer(out int dbCount)
        {
            bool isPortConvertedProperly = false;
            QUANODORConfigProxy configProxy = null;
            dbCount = 0;

            ClusterNode.ServerName = cmbServerName.Text;
            if (string.IsNullOrEmpty(ClusterNode.ServerName))
            {
                MessageBox.Show(string.Format(MainAdministrationDialog_lng.ServerNameNotValid, ClusterNode.ServerName), MainAdministrationDialog_lng.QUANODOR_Administration,
                                MessageBoxButtons.OK, MessageBoxIcon.Error);
                cmbServerName.Focus();
                return false;
            }
            // A UNC-style prefix is dropped, so "\\host" becomes "host".
            if (ClusterNode.ServerName.StartsWith(@"\\"))
                ClusterNode.ServerName = ClusterNode.ServerName.Substring(2);
            try
            {
                // int.Parse throws on empty or non-numeric text such as "abc". The flag below
                // records that failure so the same port error message is shown.
                ClusterNode.Port = int.Parse(textBox_ServerPort.Text);
            }
            catch (System.Exception)
            {
                isPortConvertedProperly = true;
            }
            if ((textBox_ServerPort.Text.Length == 0) || isPortConvertedProperly)
            {
                MessageBox.Show(string.Format(MainAdministrationDialog_lng.ServerPortNotValid, textBox_ServerPort.Text), MainAdministrationDialog_lng.QUANODOR_Administration,
                                MessageBoxButtons.OK, MessageBoxIcon.Error);
                textBox_ServerPort.Focus();
                return false;
            }

            try
            {
                Cursor = Cursors.WaitCursor;
                string password = _loginCredentials.GetPassword();
                string user = _loginCredentials.Username;
                // Without single sign-on, the typed user and password are checked first by opening
                // a query connection and closing it straight away. A failed login throws into the
                // catch below before the config connection is tried.
                if (!_loginCredentials.IsSingleSignOn) // on non-sso we need to verify the Windows Credentials first
                {
                    ClusterNode.UserName = UserTextBox.Text;
                    string plainPassword = PasswordTextBox.Text;
                    ClusterNode.Password = Global.Encrypter.GetEncryptableByteArrayFromString(ref plainPassword);
                    ClusterNode.Domain = cmbServerName.Text;
                    ClusterNode.ConfigUserName = user;
                    // The login password is kept on the node as the config account's password,
                    // while Password holds the node's Windows password.
                    ClusterNode.ConfigUserPassword = Global.Encrypter.GetEncryptableByteArrayFromString(ref password);
                    System.Net.NetworkCredential credentials = new System.Net.NetworkCredential(ClusterNode.UserName, plainPassword);
                    QUANODORQueryProxy proxy = ClientInterface.ConnectionHelper.Connect(ClusterNode.ServerName, ClusterNode.InstanceName, ClusterNode.Port, credentials);
                    proxy.CloseProxy();
                }
                // This is the connection that decides success. It uses the dialog's login user and
                // password, not the ones typed into the credentials box.
                configProxy = ConfigInterface.ConnectionHelper.Connect(ClusterNode.ServerName, ClusterNode.InstanceName, ClusterNode.Port,
                                                                       _loginCredentials.IsSingleSignOn, ClusterNode.Domain, user, password, true);
                List<string> databases = configProxy.GetAvailableDatabases();
                // A null list is turned into an exception so it reaches the same message box and
                // false return as any other connection failure.
                if (databases == null)
                {
                    string serverAndPort = string.Concat(ClusterNode.ServerName, ":", string.IsNullOrEmpty(ClusterNode.InstanceName) ? string.Empty : "/" + ClusterNode.InstanceName, ClusterNode.Port);
                    string sMsg = string.Format(MainAdministrationDialog_lng.FailGetAvailableDBsBecauseTimeout, serverAndPort);
                    throw new System.Exception(sMsg);
                }
                dbCount = databases.Count;
                // Only reached after a successful connection, so unreachable servers never enter
                // the recent list.
                StoreRecentServerConnection(ClusterNode.ServerName, ClusterNode.InstanceName, ClusterNode.Port);
            }
            catch (Exception ex)
            {
                // Failed to connect.
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                cmbServerName.Focus();
                return false;
            }
            finally
            {
                // The cursor is reset and the config proxy closed on both the success and the
                // failure paths.
                Cursor = Cursors.Default;
                if (configProxy != null)
                    configProxy.CloseProxy();
            }
            return true;
        }

        private void cmbServerName_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // If nothing valid is selected, the cast or the property access throws. The empty
                // catch then leaves the port box unchanged.
                ServerItem si = (ServerItem)cmbServerName.SelectedItem;
                textBox_ServerPort.Text = si.ServerPort.ToString();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Entries are stored as one string separated by '|', each parsed by the ServerItem string
        /// constructor. Any error leaves the list as read so far, and it is never null because it
        /// is created first.
        /// </summary>
        private void LoadRecentServerNamesFromRegistry()
        {
            try
            {
                m_RecentServerNames = new List<ServerItem>();
                string serverItemListString = Galtarix.QUANODOR.Shared.QuanodorRegistryKeyHandler.RecentServersNode();
                if (serverItemListString != null && serverItemListString.Length > 0)
                {
                    string[] serverItemList = serverItemListString.Split('|');
                    foreach (string serverItemString in serverItemList)
                    {
                        ServerItem serverItem = new ServerItem(serverItemString);
                        m_RecentServerNames.Add(serverItem);
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Writes the list in its current order, using Encode for each entry and '|' between
        /// entries, as the loader expects.
        /// </summary>
        private void StoreRecentServerNamesToRegistry()
        {
            string serverNames = "";
            foreach (ServerItem so in m_RecentServerNames)
            {
                if (serverNames.Length == 0)
                    serverNames = so.Encode();
                else
                    serverNames = serverNames + "|" + so.Encode();
            }
            Galtarix.QUANODOR.Shared.QuanodorRegistryKeyHandler.SetRecentServersNode(serverNames);
        }

        /// <summary>
        /// Names are compared without regard to case. A match further down is moved to the front
        /// and its port and instance are updated; a match already first stays where it is. An
        /// unknown server is inserted first, and the list is cut to ten entries, dropping the
        /// oldest.
        /// </summary>
        private void StoreRecentServerConnection(string ServerName, string instanceName, int ServerPort)
        {
            bool bRecentEntryFound = false;
            for (int i = 0; i < m_RecentServerNames.Count; i++)
            {
                if (ServerName.ToLower() == m_RecentServerNames[i].ServerName.ToLower())
                {
                    if (i > 0)
                    {
                        ServerItem appEntry = m_RecentServerNames[i];
                        m_RecentServerNames.RemoveAt(i);
                        appEntry.ServerPort = ServerPort;
                        appEntry.InstanceName = instanceName;
                        m_RecentServerNames.Insert(0, appEntry);
                    }
                    bRecentEntryFound = true;
                }
            }
            if (!bRecentEntryFound)
            {
                ServerItem si = new ServerItem(ServerName, ServerPort, instanceName);
                m_RecentServerNames.Insert(0, si);
                if (m_RecentServerNames.Count > 10)
                {
                    m_RecentServerNames.RemoveRange(10, m_RecentServerNames.Count - 10);
                }
            }
            StoreRecentServerNamesToRegistry();
        }

        #region Help related

        /// <summary>
        /// The Help button and the F1 key both open the same help topic.
        /// </summary>
        private void button_Help_Click(object sender, EventArgs e)
        {
            OpenHelp();
        }

        private void AddNodeToClusterDialog_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            OpenHelp();
        }

        private void OpenHelp()
        {
            try
            {
                HelpAccessor.ShowWebHelp(7310, this.Text);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        #endregion // Help related

        private void button_Add_Click(object sender, EventArgs e)
        {
            try
            {
                bool connectionSuccessful = false;
                int dbCount = 0;
                DialogResult result = DialogResult.No;
                Cursor = Cursors.WaitCursor;
                connectionSuccessful = TryConnectToServer(out dbCount);
                if (!connectionSuccessful)
                {
                    Cursor = Cursors.Default;
                    return;
                }
                // Adding a further node to a server that already has databases asks for
                // confirmation, because the warning text says those databases are overwritten.
                // Answering No keeps the dialog open.
                if (!_isFirstNode && (dbCount > 0))
                {
                    result = MessageBox.Show(MainAdministrationDialog_lng.ConfirmationOverwriteServerDBsWhenAddingToCluster, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Warning);
                    if (result != DialogResult.Yes)
                    {
                        Cursor = Cursors.Default;
                        return;
                    }
                }
                DialogResult = DialogResult.OK;
                Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                // Unexpected errors close the dialog as Cancel, so the caller never receives a
                // partly filled ClusterNode marked OK.
                this.DialogResult = DialogResult.Cancel;
                this.Close();
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void button_Cancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        #region Password related

        /// <summary>
        /// While the mouse button is held, the masked box is swapped for a plain box showing the
        /// same text. MouseUp swaps them back and returns focus to the masked box.
        /// </summary>
        private void ShowPasswordButton_MouseDown(object sender, MouseEventArgs e)
        {
            ShowPasswordButton.Image = Properties.Resources.DetailsOff;
            PlainPasswordTextBox.Text = _password;
            PasswordTextBox.Visible = false;
            PlainPasswordTextBox.Visible = true;
        }

        private void ShowPasswordButton_MouseUp(object sender, MouseEventArgs e)
        {
            ShowPasswordButton.Image = Properties.Resources.DetailsOn;
            // The masked box is refilled from _password, so text typed into the plain box while
            // the button was held is not kept.
            PasswordTextBox.Text = _password;
            PlainPasswordTextBox.Visible = false;
            PasswordTextBox.Visible = true;
            PasswordTextBox.Focus();
        }

        private void PasswordTextBox_TextChanged(object sender, EventArgs e)
        {
            _password = PasswordTextBox.Text;
        }

        #endregion // Password related

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the controls and applies sizes, positions and texts from the form's resources.
        /// Add is set as the Enter key's button and Cancel as the Escape key's button, and the
        /// layout is suspended while controls are added.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            ComponentResourceManager resources = new ComponentResourceManager(typeof(AddNodeToClusterDialog));
            this.button_Add = new Button();
            this.button_Cancel = new Button();
            this.textBox_ServerPort = new TextBox();
            this.label_ServerPort = new Label();
            this.cmbServerName = new ComboBox();
            this.label_ServerName = new Label();
            this.toolTip_Manager = new ToolTip(this.components);
            this.button_SelectQUANODORInNetwork = new Button();
            this.CredentialsGroupBox = new GroupBox();
            this.PlainPasswordTextBox = new TextBox();
            this.ShowPasswordButton = new Button();
            this.PasswordLabel = new Label();
            this.UserLabel = new Label();
            this.PasswordTextBox = new MaskedTextBox();
            this.UserTextBox = new TextBox();
            this.button_Help = new Button();
            this.CredentialsGroupBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // button_Add
            // 
            resources.ApplyResources(this.button_Add, "button_Add");
            this.button_Add.Name = "button_Add";
            this.button_Add.UseVisualStyleBackColor = true;
            this.button_Add.Click += new EventHandler(this.button_Add_Click);
            // 
            // button_Cancel
            // 
            this.button_Cancel.DialogResult = DialogResult.Cancel;
            resources.ApplyResources(this.button_Cancel, "button_Cancel");
            this.button_Cancel.Name = "button_Cancel";
            this.button_Cancel.UseVisualStyleBackColor = true;
            this.button_Cancel.Click += new EventHandler(this.button_Cancel_Click);
            // 
            // textBox_ServerPort
            // 
            this.textBox_ServerPort.AllowDrop = true;
            resources.ApplyResources(this.textBox_ServerPort, "textBox_ServerPort");
            this.textBox_ServerPort.Name = "textBox_ServerPort";
            // 
            // label_ServerPort
            // 
            resources.ApplyResources(this.label_ServerPort, "label_ServerPort");
            this.label_ServerPort.Name = "label_ServerPort";
            // 
            // cmbServerName
            // 
            this.cmbServerName.AllowDrop = true;
            this.cmbServerName.FormattingEnabled = true;
            resources.ApplyResources(this.cmbServerName, "cmbServerName");
            this.cmbServerName.Name = "cmbServerName";
            this.cmbServerName.SelectedIndexChanged += new EventHandler(this.cmbServerName_SelectedIndexChanged);
            // 
            // label_ServerName
            // 
            resources.ApplyResources(this.label_ServerName, "label_ServerName");
            this.label_ServerName.Name = "label_ServerName";
            // 
            // button_SelectQUANODORInNetwork
            // 
            this.button_SelectQUANODORInNetwork.Image = Properties.Resources.SearchDatabase_16_256;
            resources.ApplyResources(this.button_SelectQUANODORInNetwork, "button_SelectQUANODORInNetwork");
            this.button_SelectQUANODORInNetwork.Name = "button_SelectQUANODORInNetwork";
            this.toolTip_Manager.SetToolTip(this.button_SelectQUANODORInNetwork, resources.GetString("button_SelectQUANODORInNetwork.ToolTip"));
            this.button_SelectQUANODORInNetwork.UseVisualStyleBackColor = true;
            this.button_SelectQUANODORInNetwork.Click += new EventHandler(this.button_SelectQUANODORInNetwork_Click);
            // 
            // CredentialsGroupBox
            // 
            this.CredentialsGroupBox.Controls.Add(this.ShowPasswordButton);
            this.CredentialsGroupBox.Controls.Add(this.PasswordLabel);
            this.CredentialsGroupBox.Controls.Add(this.UserLabel);
            this.CredentialsGroupBox.Controls.Add(this.PasswordTextBox);
            this.CredentialsGroupBox.Controls.Add(this.UserTextBox);
            this.CredentialsGroupBox.Controls.Add(this.PlainPasswordTextBox);
            resources.ApplyResources(this.CredentialsGroupBox, "CredentialsGroupBox");
            this.CredentialsGroupBox.Name = "CredentialsGroupBox";
            this.CredentialsGroupBox.TabStop = false;
            // 
            // PlainPasswordTextBox
            // 
            resources.ApplyResources(this.PlainPasswordTextBox, "PlainPasswordTextBox");
            this.PlainPasswordTextBox.Name = "PlainPasswordTextBox";
            // 
            // ShowPasswordButton
            // 
            this.ShowPasswordButton.Image = Properties.Resources.DetailsOn;
            resources.ApplyResources(this.ShowPasswordButton, "ShowPasswordButton");
            this.ShowPasswordButton.Name = "ShowPasswordButton";
            this.ShowPasswordButton.UseVisualStyleBackColor = true;
            this.ShowPasswordButton.MouseDown += new MouseEventHandler(this.ShowPasswordButton_MouseDown);
            this.ShowPasswordButton.MouseUp += new MouseEventHandler(this.ShowPasswordButton_MouseUp);
            // 
            // PasswordLabel
            // 
            resources.ApplyResources(this.PasswordLabel, "PasswordLabel");
            this.PasswordLabel.Name = "PasswordLabel";
            // 
            // UserLabel
            // 
            resources.ApplyResources(this.UserLabel, "UserLabel");
            this.UserLabel.Name = "UserLabel";
            // 
            // PasswordTextBox
            // 
            resources.ApplyResources(this.PasswordTextBox, "PasswordTextBox");
            this.PasswordTextBox.Name = "PasswordTextBox";
            this.PasswordTextBox.PasswordChar = '*';
            this.PasswordTextBox.TextChanged += new EventHandler(this.PasswordTextBox_TextChanged);
            // 
            // UserTextBox
            // 
            resources.ApplyResources(this.UserTextBox, "UserTextBox");
            this.UserTextBox.Name = "UserTextBox";
            // 
            // button_Help
            // 
            this.button_Help.Image = Properties.Resources.Help_16_256;
            resources.ApplyResources(this.button_Help, "button_Help");
            this.button_Help.Name = "button_Help";
            this.button_Help.UseVisualStyleBackColor = true;
            this.button_Help.Click += new EventHandler(this.button_Help_Click);
            this.HelpRequested += new HelpEventHandler(this.AddNodeToClusterDialog_HelpRequested);
            // 
            // AddNodeToClusterDialog
            // 
            this.AcceptButton = this.button_Add;
            this.AutoScaleMode = AutoScaleMode.Inherit;
            this.CancelButton = this.button_Cancel;
            resources.ApplyResources(this, "$this");
            this.Controls.Add(this.CredentialsGroupBox);
            this.Controls.Add(this.button_Help);
            this.Controls.Add(this.button_Add);
            this.Controls.Add(this.button_Cancel);
            this.Controls.Add(this.textBox_ServerPort);
            this.Controls.Add(this.label_ServerPort);
            this.Controls.Add(this.cmbServerName);
            this.Controls.Add(this.button_SelectQUANODORInNetwork);
            this.Controls.Add(this.label_ServerName);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AddNodeToClusterDialog";
            this.ShowInTaskbar = false;
            this.CredentialsGroupBox.ResumeLayout(false);
            this.CredentialsGroupBox.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
