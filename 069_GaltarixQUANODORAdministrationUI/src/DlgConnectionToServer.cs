/*
 * Hosts a database properties control under a menu strip and keeps the menus in step with the
 * server the user is logged on to. The constructor disables the form, shows it and runs the login
 * dialog through SelectServer, then subscribes to the control's events and refreshes everything
 * through UpdateGUI. UpdateMainGUI opens a short-lived config proxy with the stored credentials to
 * read the server's instance type and cluster node count, and enables the server, edit, cluster
 * and settings menus from them. The credentials, server type, node count and the latest database
 * selection flags are kept in fields, so refreshes and later menu actions can rebuild the same
 * state. The window title carries a "(Server: name - type)" suffix that
 * AddServerNameAndTypeToTheTitlebar replaces each time it is called.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.AdministrationUI
{
    public partial class DlgConnectionToServer : Form
    {
        /// <summary>
        /// Credentials of the current connection, or null after a disconnect or a cancelled
        /// DoConnection; refresh, cluster actions and DoConnection start from them.
        /// </summary>
        private LoginCredentials _credentials = null;
        /// <summary>
        /// The default value means no usable server: the edit items are disabled for it, and
        /// UpdateMainGUI treats it like a slave node. Because the switch there has case labels for
        /// both default and SlaveNode and still compiles, the default value is distinct from every
        /// named member tested in that switch.
        /// </summary>
        private eInstanceType _serverType = default(eInstanceType);
        /// <summary>
        /// Selection flags cached from DatabaseIsSelectedChanged so UpdateMainGUI can re-apply them
        /// to the edit items after a refresh or reconnect.
        /// </summary>
        private bool _bDataseSelected = false; //indicates if there are some databases selected in the treeviewDatabaseExplorer
        private bool _MultiSelectedDatabase = false;
        private bool _DBNotImported = false;
        /// <summary>
        /// Cluster node count read from a load balancer; stays 0 for every other server type.
        /// </summary>
        private int _numberNodesIfLoadBalancer = 0;

        public DlgConnectionToServer()
        {
            // When using authentication on local user machine, login users are referenced from WindowsIdentity.GetCurrent().Name
            System.AppDomain.CurrentDomain.SetPrincipalPolicy(System.Security.Principal.PrincipalPolicy.WindowsPrincipal);
            // Locals receive the login result; they are copied into the fields only when the user
            // confirms the dialog.
            LoginCredentials loginCredentials = new LoginCredentials();
            eInstanceType serverType = default(eInstanceType);
            int numberNodesIfLoadBalancer = 0;
            bool bIsOKPress = false;

            InitializeComponent();
            Text = MainAdministrationDialog_lng.QUANODOR_Administration;
 
            // The form is shown but disabled while the modal login dialog runs, then re-enabled
            // whatever the outcome.
            Enabled = false;
            Show();
            try
            {
                // If SelectServer throws, the credentials are cleaned, the error is shown and
                // bIsOKPress stays false, so the type fields keep their defaults.
                bIsOKPress = SelectServer(ref loginCredentials, out numberNodesIfLoadBalancer, out serverType);
            }
            catch (Exception ex)
            {
                loginCredentials.CleanSettings();
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            }
            if (bIsOKPress == true)
            {
                _serverType = serverType;
                _numberNodesIfLoadBalancer = numberNodesIfLoadBalancer;
            }
            Enabled = true;

            // deactivate the activate/deactive menuItem
            ChangeToolStripActiveDeactiveText(true);

            // Handlers are attached before SetServerinfo and UpdateGUI run, so any of these events
            // raised during the first refresh is already handled.
            ctlDatabaseProperties1.BadLoginCredentialsAfterTimeOutOccurs += ctlDatabaseProperties1_BadLoginCredentialsAfterTimeOutOccurs;
            ctlDatabaseProperties1.ServerNameChanged += ctlDatabaseProperties1_ServerNameChanged;
            ctlDatabaseProperties1.DatabaseIsActiveChanged += ctlDatabaseProperties1_DatabaseIsActiveChanged;
            ctlDatabaseProperties1.DatabaseIsSelectedChanged += ctlDatabaseProperties1_DatabaseIsSelectedChanged;

            // The control receives the credentials before UpdateGUI calls its own UpdateGUI.
            // Unlike DoConnection, a cancelled login here still passes the object SelectServer
            // cleaned instead of null.
            ctlDatabaseProperties1.SetServerinfo(loginCredentials);
            UpdateGUI(loginCredentials);
            _credentials = loginCredentials;
        }

        /// <summary>
        /// Recovers from a timeout by dropping the connection and reopening the login dialog.
        /// DoDeconnection sets _credentials to null first, so DoConnection starts the dialog from a
        /// fresh, empty LoginCredentials.
        /// </summary>
        void ctlDatabaseProperties1_BadLoginCredentialsAfterTimeOutOccurs(object sender)
        {
            try
            {
                DoDeconnection();
                DoConnection();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        /// <summary>
        /// Forwards the control's server name and type text to the title bar.
        /// </summary>
        void ctlDatabaseProperties1_ServerNameChanged(object sender, string serverName, string serverType)
        {
            AddServerNameAndTypeToTheTitlebar(serverName, serverType);
        }

        /// <summary>
        /// Flips the Activate item to match the selected database's state.
        /// </summary>
        void ctlDatabaseProperties1_DatabaseIsActiveChanged(bool isActive)
        {
            ChangeToolStripActiveDeactiveText(isActive);
        }

        /// <summary>
        /// Caches the flags for later refreshes, then re-evaluates the edit items using the stored
        /// server type and node count.
        /// </summary>
        void ctlDatabaseProperties1_DatabaseIsSelectedChanged(bool selected, bool multiSelected, bool dbNotImported)
        {
            _bDataseSelected = selected;
            _MultiSelectedDatabase = multiSelected;  
            _DBNotImported = dbNotImported;
            EnableControlsForDatabasesInToolStrip(selected, multiSelected, dbNotImported, _serverType, _numberNodesIfLoadBalancer);
        }

        /// <summary>
        /// All six edit items are disabled when there is no server type, when the server is a slave
        /// node, or when it is a load balancer with no nodes. Otherwise Add and Import are always
        /// on, Remove needs a selection, Rename needs exactly one selected database, and Activate
        /// and Export need a selected database that is imported. Example: a load balancer with 2
        /// nodes and two imported databases selected enables Add, Import, Remove, Activate and
        /// Export, while Rename stays disabled.
        /// </summary>
        private void EnableControlsForDatabasesInToolStrip(bool selected, bool multiSelected, bool isNotImported, 
            eInstanceType serverType, int numberNodesIfLoadBalancer)
        {
            if ((serverType == default(eInstanceType))
                ||(serverType == eInstanceType.SlaveNode)
                ||((serverType == eInstanceType.LoadBalancer) && (numberNodesIfLoadBalancer <= 0)))
            {
                addToolStripMenuItem.Enabled = false;
                activateToolStripMenuItem.Enabled = false;
                renameToolStripMenuItem.Enabled = false;
                removeToolStripMenuItem.Enabled = false;
                exportToolStripMenuItem.Enabled = false;
                importToolStripMenuItem.Enabled = false;
            }
            else
            {
                addToolStripMenuItem.Enabled = true;
                activateToolStripMenuItem.Enabled = (selected) && (!isNotImported);
                renameToolStripMenuItem.Enabled = (selected) && (!multiSelected);
                removeToolStripMenuItem.Enabled = (selected);
                exportToolStripMenuItem.Enabled = (selected) && (!isNotImported);
                importToolStripMenuItem.Enabled = true;
            }
        }

        /// <summary>
        /// isActive true labels the item Deactivate with the not-available icon; false labels it
        /// Activate with the available icon. The icons come from the properties control's image
        /// list by key.
        /// </summary>
        private void ChangeToolStripActiveDeactiveText(bool isActive)
        {
            try
            {
                if (isActive == false)
                {
                    activateToolStripMenuItem.Text = MainAdministrationDialog_lng.Activate;
                    activateToolStripMenuItem.Image = ctlDatabaseProperties1.imageList_DB_State.Images["Icon_Available.png"];
                }
                else
                {
                    activateToolStripMenuItem.Text = MainAdministrationDialog_lng.Deactivate;
                    activateToolStripMenuItem.Image = ctlDatabaseProperties1.imageList_DB_State.Images["Icon_Available_Not.png"];
                }
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }


        #region Events on tool bar


        # region  Events on tool bar - server menu

        /// <summary>
        /// Opens the login dialog again; see DoConnection for how a cancel is handled.
        /// </summary>
        private void connectToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                DoConnection();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        /// <summary>
        /// Clears the connection, the title suffix and the cached state.
        /// </summary>
        private void disconnectToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                DoDeconnection();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        /// <summary>
        /// Close raises FormClosing, where event handlers are detached.
        /// </summary>
        private void exitToolStripMenuItem1_Click(object sender, EventArgs e)
        {
            try
            {
                Close();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        #endregion Events on tool bar - server menu

        #region Events on tool bar - edit menu

        /// <summary>
        /// This and the following edit handlers delegate to the properties control; their Enabled
        /// state comes from EnableControlsForDatabasesInToolStrip.
        /// </summary>
        private void addToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                ctlDatabaseProperties1.AddDatabase();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        private void removeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                ctlDatabaseProperties1.RemoveDatabase();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        private void renameToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                ctlDatabaseProperties1.RenameDatabase();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            }
        }

        private void activateToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                ctlDatabaseProperties1.ActivateDatabase();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            }
        }

        private void exportToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                ctlDatabaseProperties1.ExportDatabase();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        private void importToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                ctlDatabaseProperties1.ImportExportedDatabase();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        #endregion Events on tool bar - edit menu

        #region Events on tool bar - help menu

        /// <summary>
        /// Picks the help topic from the control's selected tab: tab 0 opens topic 7000 and any
        /// other tab opens 7050, passing the window title.
        /// </summary>
        private void contentToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                if (ctlDatabaseProperties1.GetSelectedTabIndex() == 0)
                {
                    HelpAccessor.ShowWebHelp(7000, Text);
                }
                else
                {
                    HelpAccessor.ShowWebHelp(7050, Text);
                }
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        /// <summary>
        /// The about box is shown modally on top of this form.
        /// </summary>
        private void aboutToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                 About.AboutBoxQUANODOR aboutBoxQUANODOR = new Galtarix.QUANODOR.AdministrationUI.About.AboutBoxQUANODOR();
                 aboutBoxQUANODOR.ShowDialog();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        #endregion Events on tool bar - help menu



        /// <summary>
        /// Refreshes the menus, then the control. A null _credentials is handled by UpdateMainGUI
        /// as the disconnected state. Errors here go to ErrorDialog, not to the connection-failed
        /// message used by UpdateGUI.
        /// </summary>
        private void refreshToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                UpdateMainGUI(this._credentials);
                ctlDatabaseProperties1.UpdateGUI();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
        }

        /// <summary>
        /// Reads the instance type from an open proxy. The node count is set only for a load
        /// balancer whose GetClusterNodes returns a list, and only then is the title updated here;
        /// otherwise the count stays 0.
        /// </summary>
        private void getServerInfo(QUANODORConfigProxy proxy, LoginCredentials loginCredentials,
            out eInstanceType serverType, out int numberNodesIfLoadBalancer)
        {
            serverType = eInstanceType.StandaloneServer;
            numberNodesIfLoadBalancer = 0;
            serverType = proxy.GetSearchServerType();
            if ((serverType == eInstanceType.LoadBalancer) && (proxy.GetClusterNodes() != null))
            {
                string typeString = eInstanceTypeToString.GetInstanceTypeDescription(serverType);
                AddServerNameAndTypeToTheTitlebar(loginCredentials.ServerName, typeString);
                numberNodesIfLoadBalancer = proxy.GetClusterNodes().Count;
            }
        }

        /// <summary>
        /// The language folder is the versioned registry root path followed by "Languages\\"; the
        /// dialog object is disposed once DisplayLanguageDialog returns.
        /// </summary>
        private void selectLanguageToolStripMenuItem_Click_1(object sender, EventArgs e)
        {
            SelectLanguage selLanguage = new SelectLanguage();
            string path = QuanodorRegistryKeyHandler.GetCurrentRootRegistryWithVersion();
            string pathFolder = path + "Languages\\";
            selLanguage.DisplayLanguageDialog(this,
                                              pathFolder,
                                              path,
                                              MainAdministrationDialog_lng.SelectLanguage,
                                              false);
            selLanguage.Dispose();
        }

        /// <summary>
        /// Connects with the stored credentials and acts only when the server reports the default
        /// type or SlaveNode. After a Yes, it ports the node to standalone and re-reads the type
        /// for the title. The fields are reset to standalone with 0 nodes in that branch whatever
        /// the answer. The finally block closes the proxy and calls UpdateGUI, which reconnects and
        /// overwrites _serverType with the type the server then reports.
        /// </summary>
        private void removeServerFromClusterToolStripMenuItem_Click(object sender, EventArgs e)
        {
            QUANODORConfigProxy proxy = null;
            eInstanceType serverType = eInstanceType.StandaloneServer;
            int numberNodesIfLoadBalancer = 0;

            Cursor = Cursors.WaitCursor;
            try
            {
                proxy = ConnectionHelper.Connect(_credentials.ServerName, _credentials.InstanceName, _credentials.ServerPort,
                       _credentials.IsSingleSignOn, _credentials.Domain, _credentials.Username, _credentials.GetPassword(), true);
                getServerInfo(proxy, _credentials, out serverType, out numberNodesIfLoadBalancer);

                if ((serverType == default(eInstanceType)) || ( serverType == eInstanceType.SlaveNode ))
                {
                    DialogResult result = MessageBox.Show(MainAdministrationDialog_lng.AskConfirmationRemoveNodeFromCluster, 
                        MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                    if (result == DialogResult.Yes)
                    {
                        proxy.PortClusterNodeToStandalone();
                        serverType = proxy.GetSearchServerType();
                        string typeString = eInstanceTypeToString.GetInstanceTypeDescription(serverType);
                        AddServerNameAndTypeToTheTitlebar(_credentials.ServerName, typeString);
                    }
                    _serverType = eInstanceType.StandaloneServer;
                    _numberNodesIfLoadBalancer = 0;
                }
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
            finally
            {
                if (proxy != null)
                {
                    proxy.CloseProxy();
                }
                UpdateGUI(_credentials);
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Runs the cluster dialog modally with the current credentials, then refreshes the menus
        /// in finally, so they reflect the server's type and node count even if the dialog threw.
        /// </summary>
        private void clusternodeManagementToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                ClusterDialog clusterDialog = new ClusterDialog(_credentials);
                clusterDialog.ShowDialog();
            }
            catch (Exception ex)
            {
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            } 
            finally
            {
                UpdateGUI(_credentials);
            }
        }

        #endregion Events on tool bar


        /// <summary>
        /// Detaches the timeout and server-name handlers; the active-changed and selection-changed
        /// handlers stay attached.
        /// </summary>
        private void DlgConnectionToServer_FormClosing(object sender, FormClosingEventArgs e)
        {
             this.ctlDatabaseProperties1.BadLoginCredentialsAfterTimeOutOccurs -= new DatabasePropertiesControl.BadLoginCredentialsHandler(this.ctlDatabaseProperties1_BadLoginCredentialsAfterTimeOutOccurs);
            this.ctlDatabaseProperties1.ServerNameChanged -= new DatabasePropertiesControl.ServerNameDisplayHandler(this.ctlDatabaseProperties1_ServerNameChanged);
        }

        /// <summary>
        /// Update the GUI after setting the server information. 
        /// </summary>
        private void UpdateGUI(LoginCredentials logCredentials)
        {
            // Any exception from either refresh is swallowed and replaced by a connection-failure
            // message box. An empty ServerName selects the generic message, otherwise the
            // server-specific one; both are formatted with logCredentials.ToString().
            try
            {
                UpdateMainGUI(logCredentials);
                ctlDatabaseProperties1.UpdateGUI();
            }
            catch
            {
                if (string.IsNullOrEmpty(logCredentials.ServerName))
                {
                    MessageBox.Show(string.Format(MainAdministrationDialog_lng.FailedToConnectToSomeServer, logCredentials.ToString()), MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                else
                {
                    MessageBox.Show(string.Format(MainAdministrationDialog_lng.FailedToConnectToServer, logCredentials.ToString()), MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

       /// <summary>
       /// Without credentials or a server name the server menu offers only Connect, and the edit,
       /// settings and cluster menus are disabled. Otherwise a proxy is opened just to read the
       /// type and node count. It is closed in finally even if reading fails, and the exception
       /// then propagates to UpdateGUI's catch.
       /// </summary>
       private void UpdateMainGUI(LoginCredentials logCredentials)
        {
            eInstanceType serverType = default(eInstanceType);
            int numberNodesIfLoadBalancer = 0;


            // Update server menu.
            //
            if ((logCredentials == null) ||
                    (string.IsNullOrEmpty(logCredentials.ServerName)))
            {
                disconnectToolStripMenuItem.Enabled = false;
                connectToolStripMenuItem.Enabled = true;

                editToolStripMenuItem.Enabled = false;
                settingsToolStripMenuItem.Enabled = false;
                clusterToolStripMenuItem.Enabled = false;
            }
            else
            {
                QUANODORConfigProxy proxy = null;
                try
                {
                    proxy = ConnectionHelper.Connect(logCredentials.ServerName, logCredentials.InstanceName, logCredentials.ServerPort,
                        logCredentials.IsSingleSignOn, logCredentials.Domain, logCredentials.Username, logCredentials.GetPassword(), true);
                    getServerInfo(proxy, logCredentials, out serverType, out numberNodesIfLoadBalancer);
                }
                finally
                {
                    if (proxy != null)
                    {
                        proxy.CloseProxy();
                    }
                }
                disconnectToolStripMenuItem.Enabled = true;
                connectToolStripMenuItem.Enabled = false;

                settingsToolStripMenuItem.Enabled = true;
                editToolStripMenuItem.Enabled = true;
                // Edit starts enabled before this switch. A load balancer enables node management
                // and keeps Edit only when it has at least one node. A standalone server disables
                // the whole cluster menu. A slave node or default type disables Edit and allows
                // only removal from the cluster. For MasterNode the cluster items keep whatever
                // state a previous call left.
                switch (serverType)
                {
                    case eInstanceType.LoadBalancer:
                        clusterToolStripMenuItem.Enabled = true;
                        clusternodeManagementToolStripMenuItem.Enabled = true;
                        removeServerFromClusterToolStripMenuItem.Enabled = false;
                        // Load balancer, edit for admin if they are at least 1 node
                        if (numberNodesIfLoadBalancer > 0)
                        {
                            editToolStripMenuItem.Enabled = true;
                        }
                        else
                        {
                            editToolStripMenuItem.Enabled = false;
                        }
                    break;
                    case eInstanceType.StandaloneServer:
                        clusterToolStripMenuItem.Enabled = false;
                        clusternodeManagementToolStripMenuItem.Enabled = false;
                        removeServerFromClusterToolStripMenuItem.Enabled = false;
                        break;
                    case eInstanceType.SlaveNode:
                    case default(eInstanceType):
                        editToolStripMenuItem.Enabled = false;
                        clusterToolStripMenuItem.Enabled = true;
                        removeServerFromClusterToolStripMenuItem.Enabled = true;
                        clusternodeManagementToolStripMenuItem.Enabled = false;
                        break;
                    // edit button in unchanged in this case.
                    case eInstanceType.MasterNode:
                    break;
                }

                string typeString = eInstanceTypeToString.GetInstanceTypeDescription(serverType);
                AddServerNameAndTypeToTheTitlebar(logCredentials.ServerName, typeString);
                // The fields are refreshed only in the connected branch; when disconnected they
                // keep their previous values.
                _serverType = serverType;
                _numberNodesIfLoadBalancer = numberNodesIfLoadBalancer;
             }

            // In the disconnected branch serverType is still the default here, so all edit items
            // end up disabled.
            EnableControlsForDatabasesInToolStrip(_bDataseSelected, _MultiSelectedDatabase, _DBNotImported, 
                serverType, numberNodesIfLoadBalancer);
        }

        /// <summary>
        /// Show up the login form and select the server.
        /// oLoginCredentials in/out: input is convenient value, output is the login selected.
        /// numberNodesIfLoadBalancer : out the number nodes if load balancer
        /// return True if login is successfull,
        /// else False.
        /// </summary>
        private bool SelectServer(ref LoginCredentials oLoginCredentials, out int numberNodesIfLoadBalancer, out eInstanceType serverType)
        {
            // The dialog is built from the incoming credentials before they are cleaned, so it
            // receives the previous values while the caller's object is cleared. On OK, the ref
            // parameter is replaced with a new LoginCredentials copied from the dialog, and the
            // type and node count come from the dialog rather than from a new proxy.
            ConnectServerDialog connectDialog = new ConnectServerDialog(oLoginCredentials, false);
            DialogResult dialogResult = connectDialog.ShowDialogIfRequired();
            serverType = default(eInstanceType);
            bool bIsOKPress = false;
            oLoginCredentials.CleanSettings();
            numberNodesIfLoadBalancer = 0;

            if (dialogResult == DialogResult.OK)
            {
                // new logon provided
                oLoginCredentials = new LoginCredentials(connectDialog.LoginCredentials);
                serverType = connectDialog.GetServerType();
                numberNodesIfLoadBalancer = connectDialog.GetNumberNodesIfLoadBalancer();
                string typeString = eInstanceTypeToString.GetInstanceTypeDescription(serverType);
                AddServerNameAndTypeToTheTitlebar(oLoginCredentials.ServerName, typeString);
                bIsOKPress = true;
            }

            return bIsOKPress;
        }

        /// <summary>
        /// do the server deconnection.
        /// </summary>
        private void DoDeconnection()
        {
            // Passes empty credentials to the control and to UpdateGUI, and strips the title
            // suffix by giving an empty server name. The cached fields are then reset so the edit
            // items are disabled.
            LoginCredentials loginCredentials = new LoginCredentials();
            ctlDatabaseProperties1.SetServerinfo(loginCredentials);
            AddServerNameAndTypeToTheTitlebar("", "");
            UpdateGUI(loginCredentials);
            _credentials = null;
            _serverType = default(eInstanceType);
            _bDataseSelected = false;
            _MultiSelectedDatabase = false;
            _numberNodesIfLoadBalancer = 0;

            EnableControlsForDatabasesInToolStrip(_bDataseSelected, _MultiSelectedDatabase, _DBNotImported, 
                _serverType, _numberNodesIfLoadBalancer);
        }

        /// <summary>
        /// do the connection.
        /// </summary>
        private void DoConnection()
        {
            // Starts the login dialog from a copy of the current credentials, so the dialog's
            // changes do not reach _credentials unless the user confirms. A cancel or an exception
            // sets the credentials to null and still overwrites the fields, so the previous
            // connection is dropped. Example: connected to server A, the user cancels; the control
            // gets null, _serverType becomes the default and the menus switch to the disconnected
            // state.
            LoginCredentials loginCredentials = null;
            eInstanceType serverType = default(eInstanceType);
            int numberNodesIfLoadBalancer = 0;
            bool bIsOKPress = false;

            // display the login form.
            if (_credentials != null)
            {
                loginCredentials = new LoginCredentials(_credentials);
            }
            else
            {
                loginCredentials = new LoginCredentials();
            }
            try
            {
                bIsOKPress = SelectServer(ref loginCredentials, out numberNodesIfLoadBalancer, out serverType);
            }
            catch (Exception ex)
            {
                loginCredentials.CleanSettings();
                ErrorDialog.ShowErrorEx(ex, MainAdministrationDialog_lng.QUANODOR_Administration, ex.Message);
            }
            if (bIsOKPress == false)
            {
                loginCredentials = null;
            }
            ctlDatabaseProperties1.SetServerinfo(loginCredentials);
            _credentials = loginCredentials;
            _serverType = serverType;
            _numberNodesIfLoadBalancer = numberNodesIfLoadBalancer;
            UpdateGUI(loginCredentials);
        }

        /// <summary>
        /// Text must be non-empty before the first call, because the last character of the part
        /// before the first '(' is read; the constructor sets it right after InitializeComponent.
        /// Everything from the first '(' on is discarded, a space is ensured, and a suffix is added
        /// only for a non-empty name. Example: "QUANODOR Administration (Server: A - B)" with name
        /// "X" and type "T" becomes "QUANODOR Administration (Server: X - T)". With an empty name
        /// the result is "QUANODOR Administration ".
        /// </summary>
        private void AddServerNameAndTypeToTheTitlebar(string serverName, string serverType)
        {
            string titleApp = Text;
            string[] parts = titleApp.Split('(');
            string titleAppWithSpace = parts[0];
            // first if not space add it
            if (parts[0][parts[0].Length - 1] != ' ')
            {
                titleAppWithSpace += ' ';
            }
            if (!string.IsNullOrEmpty(serverName))
            {
                titleAppWithSpace = titleAppWithSpace + "(" + MainAdministrationDialog_lng.Server
                    + ": " + serverName + " - " + serverType  + ")";
            }
            Text = titleAppWithSpace;
        }
    }
}
